' Declares completion events for the LookupUK SOAP client's batch, statistics, nearest-area, PO
' box and geocoding operations. Because the class is partial, these events join the members from
' its other parts in one type that derives from SoapHttpClientProtocol. Callers attach handlers
' with AddHandler or a WithEvents variable, and each event's delegate type fixes the arguments a
' handler receives. Option Strict Off lets implicit narrowing conversions and late binding compile
' here.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services

    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' RaiseEvent on an event that has no attached handlers does nothing, so subscribing to any
        ''' of these is optional.
        ''' </summary>
        Public Event BatchFetchCompleted As BatchFetchCompletedEventHandler

        ''' <summary>
        ''' The plain and _DataSet forms are separate events with their own delegates, so a handler
        ''' attached to one is never called for the other.
        ''' </summary>
        Public Event BatchFetch_DataSetCompleted As BatchFetch_DataSetCompletedEventHandler

        Public Event StatisticsByPostcodeCompleted As StatisticsByPostcodeCompletedEventHandler

        Public Event StatisticsByPostcode_DataSetCompleted As StatisticsByPostcode_DataSetCompletedEventHandler

        Public Event StatisticsByOutcodeCompleted As StatisticsByOutcodeCompletedEventHandler

        Public Event StatisticsByOutcode_DataSetCompleted As StatisticsByOutcode_DataSetCompletedEventHandler

        Public Event StatisticsBySectorCompleted As StatisticsBySectorCompletedEventHandler

        Public Event StatisticsBySector_DataSetCompleted As StatisticsBySector_DataSetCompletedEventHandler

        Public Event StatisticsByStreetKeyCompleted As StatisticsByStreetKeyCompletedEventHandler

        Public Event StatisticsByStreetKey_DataSetCompleted As StatisticsByStreetKey_DataSetCompletedEventHandler

        Public Event NearestOutcodesCompleted As NearestOutcodesCompletedEventHandler

        Public Event NearestOutcodes_DataSetCompleted As NearestOutcodes_DataSetCompletedEventHandler

        Public Event NearestSectorsCompleted As NearestSectorsCompletedEventHandler

        Public Event NearestSectors_DataSetCompleted As NearestSectors_DataSetCompletedEventHandler

        Public Event ByPoBoxCompleted As ByPoBoxCompletedEventHandler

        Public Event ByPoBox_DataSetCompleted As ByPoBox_DataSetCompletedEventHandler

        Public Event GeocodePostcodeCompleted As GeocodePostcodeCompletedEventHandler

        Public Event GeocodePostcode_DataSetCompleted As GeocodePostcode_DataSetCompletedEventHandler

        Public Event GeocodeAddressIdCompleted As GeocodeAddressIdCompletedEventHandler

        Public Event GeocodeAddressId_DataSetCompleted As GeocodeAddressId_DataSetCompletedEventHandler

        Public Event GeocodeAddressCompleted As GeocodeAddressCompletedEventHandler

    End Class

End Namespace
