' Declares the events of the SOAP client proxy LookupUK, one per operation name, each typed by its
' own delegate. Because the class is partial, these declarations compile into the single LookupUK
' class, which inherits its SOAP-over-HTTP transport from SoapHttpClientProtocol. Only code inside
' LookupUK can raise these events, and callers subscribe with AddHandler or through a WithEvents
' field. Most operations come as a pair of events, one for the plain result and one for the
' _DataSet form. Option Strict Off allows late binding and implicit narrowing conversions anywhere
' in this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Event GeocodeAddress_DataSetCompleted As GeocodeAddress_DataSetCompletedEventHandler
        
        Public Event Distance2Completed As Distance2CompletedEventHandler
        
        Public Event Distance2_DataSetCompleted As Distance2_DataSetCompletedEventHandler
        
        Public Event BatchPostcodeChangesCompleted As BatchPostcodeChangesCompletedEventHandler
        
        Public Event BatchPostcodeChanges_DataSetCompleted As BatchPostcodeChanges_DataSetCompletedEventHandler
        
        ''' <summary>
        ''' FetchAddress3 and FastAddress3 each get a single event here, with no _DataSet
        ''' counterpart.
        ''' </summary>
        Public Event FetchAddress3Completed As FetchAddress3CompletedEventHandler
        
        Public Event FastAddress3Completed As FastAddress3CompletedEventHandler
        
        Public Event BrowseCompleted As BrowseCompletedEventHandler
        
        Public Event Browse_DataSetCompleted As Browse_DataSetCompletedEventHandler
        
        Public Event ByAreaCompleted As ByAreaCompletedEventHandler
        
        Public Event ByArea_DataSetCompleted As ByArea_DataSetCompletedEventHandler
        
        Public Event ByPostcodeCompleted As ByPostcodeCompletedEventHandler
        
        Public Event ByPostcode_DataSetCompleted As ByPostcode_DataSetCompletedEventHandler
        
        ''' <summary>
        ''' ByPostcode is the only operation with a third event, the _Combined form, alongside its
        ''' plain and _DataSet events.
        ''' </summary>
        Public Event ByPostcode_CombinedCompleted As ByPostcode_CombinedCompletedEventHandler
        
        Public Event ByPostcodeFilteredCompleted As ByPostcodeFilteredCompletedEventHandler
        
        Public Event ByPostcodeFiltered_DataSetCompleted As ByPostcodeFiltered_DataSetCompletedEventHandler
        
        Public Event ByCoordinatesCompleted As ByCoordinatesCompletedEventHandler
        
        Public Event ByCoordinates_DataSetCompleted As ByCoordinates_DataSetCompletedEventHandler
        
        Public Event ByOutcodeCompleted As ByOutcodeCompletedEventHandler
        
        Public Event ByOutcode_DataSetCompleted As ByOutcode_DataSetCompletedEventHandler
        
        Public Event ByOrganisationCompleted As ByOrganisationCompletedEventHandler
        
        ''' <summary>
        ''' If no handler is attached, RaiseEvent on any of these events does nothing and throws no
        ''' exception.
        ''' </summary>
        Public Event ByOrganisation_DataSetCompleted As ByOrganisation_DataSetCompletedEventHandler
    End Class
    
End Namespace
