' Declares the public events of the LookupUK SOAP client proxy, which inherits the framework's
' SoapHttpClientProtocol base. Each event is typed by its own handler delegate, so callers attach
' handlers with AddHandler or a WithEvents field. Nothing in this part of the partial class raises
' them. Option Strict and Option Explicit apply to this file only.
Option Strict On
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services

    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' A handler must match this delegate's signature exactly, or the compiler rejects it under
        ''' Option Strict.
        ''' </summary>
        Public Event ByOrganisation_CombinedCompleted As ByOrganisation_CombinedCompletedEventHandler

        Public Event ByStreetCompleted As ByStreetCompletedEventHandler

        Public Event ByStreet_DatasetCompleted As ByStreet_DatasetCompletedEventHandler

        Public Event ByStreetFilteredCompleted As ByStreetFilteredCompletedEventHandler

        Public Event ByStreetFiltered_DatasetCompleted As ByStreetFiltered_DatasetCompletedEventHandler

        Public Event ByStreet_CombinedCompleted As ByStreet_CombinedCompletedEventHandler

        Public Event ByBuildingCompleted As ByBuildingCompletedEventHandler

        Public Event ByBuilding_DatasetCompleted As ByBuilding_DatasetCompletedEventHandler

        Public Event ByBuilding_CombinedCompleted As ByBuilding_CombinedCompletedEventHandler

        Public Event ByStreetKeyCompleted As ByStreetKeyCompletedEventHandler

        Public Event ByStreetKey_DataSetCompleted As ByStreetKey_DataSetCompletedEventHandler

        Public Event ByStreetKey_CombinedCompleted As ByStreetKey_CombinedCompletedEventHandler

        Public Event ByLocalityKeyCompleted As ByLocalityKeyCompletedEventHandler

        Public Event ByLocalityKey_DataSetCompleted As ByLocalityKey_DataSetCompletedEventHandler

        Public Event ByLocationCompleted As ByLocationCompletedEventHandler

        Public Event ByLocation_DataSetCompleted As ByLocation_DataSetCompletedEventHandler

        ''' <summary>
        ''' Location2Completed and LocationCompleted use separate delegate types, so a handler
        ''' attached to one never receives the other.
        ''' </summary>
        Public Event Location2Completed As Location2CompletedEventHandler

        Public Event LocationCompleted As LocationCompletedEventHandler

        Public Event Location_DataSetCompleted As Location_DataSetCompletedEventHandler

        Public Event ByFreeTextCompleted As ByFreeTextCompletedEventHandler

        Public Event ByFreeText_DataSetCompleted As ByFreeText_DataSetCompletedEventHandler

        Public Event ByFreeText_CombinedCompleted As ByFreeText_CombinedCompletedEventHandler

        ''' <summary>
        ''' Only code inside LookupUK can call RaiseEvent on this or any other event here, though
        ''' any part of the partial class may do so.
        ''' </summary>
        Public Event FetchAddress_SimpleCompleted As FetchAddress_SimpleCompletedEventHandler
    End Class
End Namespace
