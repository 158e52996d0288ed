' Declares the public events of the LookupUK SOAP client, one for each named address, distance and
' nearest-location operation. Each event has its own handler delegate type, and a handler receives
' notification only from the event it is attached to.
Namespace uk.co.postcodeanywhere.services
Partial Public Class LookupUK
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    Public Event FetchAddressCompleted As FetchAddressCompletedEventHandler

    Public Event FetchAddress2Completed As FetchAddress2CompletedEventHandler

    Public Event FastAddress2Completed As FastAddress2CompletedEventHandler

    Public Event FastAddressCompleted As FastAddressCompletedEventHandler

    ''' <summary>
    ''' The _DataSet events are declared separately from FetchAddress and FastAddress, so a
    ''' subscriber needing both result forms must attach to each.
    ''' </summary>
    Public Event FetchAddress_DataSetCompleted As FetchAddress_DataSetCompletedEventHandler

    Public Event FastAddress_DataSetCompleted As FastAddress_DataSetCompletedEventHandler

    Public Event DistanceCompleted As DistanceCompletedEventHandler

    Public Event NearestPostcodeCompleted As NearestPostcodeCompletedEventHandler

    Public Event NearestPostcode_DataSetCompleted As NearestPostcode_DataSetCompletedEventHandler

    Public Event NearestPropertyCompleted As NearestPropertyCompletedEventHandler

    Public Event NearestProperty_DataSetCompleted As NearestProperty_DataSetCompletedEventHandler

    Public Event NearestCompleted As NearestCompletedEventHandler

    Public Event Nearest_DataSetCompleted As Nearest_DataSetCompletedEventHandler

    ''' <summary>
    ''' Nearest2 and its _DataSet variant are events distinct from Nearest, and each needs its own
    ''' subscription.
    ''' </summary>
    Public Event Nearest2Completed As Nearest2CompletedEventHandler

    Public Event Nearest2_DataSetCompleted As Nearest2_DataSetCompletedEventHandler

    Public Event StoredNearestCompleted As StoredNearestCompletedEventHandler

    Public Event StoredNearest_DataSetCompleted As StoredNearest_DataSetCompletedEventHandler

    Public Event StoredNearest2Completed As StoredNearest2CompletedEventHandler

    Public Event StoredNearest2_DataSetCompleted As StoredNearest2_DataSetCompletedEventHandler

    ''' <summary>
    ''' StoredNearest3Completed has no _DataSet counterpart declared here.
    ''' </summary>
    Public Event StoredNearest3Completed As StoredNearest3CompletedEventHandler

    Public Event NearestRadialCompleted As NearestRadialCompletedEventHandler

    Public Event NearestRadial_DataSetCompleted As NearestRadial_DataSetCompletedEventHandler

    ''' <summary>
    ''' StoredNearestRadialCompleted also lacks a _DataSet counterpart, unlike NearestRadial above.
    ''' </summary>
    Public Event StoredNearestRadialCompleted As StoredNearestRadialCompletedEventHandler

End Class

End Namespace
