' Client proxy for a SOAP web service: the class derives from SoapHttpClientProtocol, which does
' the HTTP transport and SOAP serialization, and adds endpoint and credential handling plus
' per-operation state. The constructor reads the endpoint address from application settings and
' decides whether the process's default credentials are used. The shadowing Url and
' UseDefaultCredentials properties then share one private flag that records whether that choice
' came from a caller or was implied by a local-file endpoint. The SendOrPostCallback fields and
' the public events are declared per operation name, several with a _DataSet or _Combined variant.
' Option Strict Off allows implicit narrowing conversions and late binding throughout the file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LookupUKSoap", [Namespace]:="PostcodeAnywhere2")>  _
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields holds a SendOrPostCallback, the delegate type taking a single
        ''' Object state argument that SoapHttpClientProtocol.InvokeAsync accepts to report
        ''' completion on the caller's synchronization context; a field still Nothing holds no
        ''' callback.
        ''' </summary>
        Private Changes_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CleanseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Cleanse_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchCleanseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchCleanse_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchFetchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchFetch_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByPostcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByPostcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByOutcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByOutcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsBySectorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsBySector_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByStreetKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StatisticsByStreetKey_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestOutcodesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestOutcodes_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestSectorsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestSectors_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPoBoxOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPoBox_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodePostcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodePostcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodeAddressIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodeAddressId_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodeAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GeocodeAddress_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Distance2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Distance2_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchPostcodeChangesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private BatchPostcodeChanges_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchAddress3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private FastAddress3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private BrowseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Browse_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByAreaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByArea_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPostcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPostcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPostcode_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPostcodeFilteredOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByPostcodeFiltered_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByCoordinatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByCoordinates_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByOutcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByOutcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByOrganisationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByOrganisation_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByOrganisation_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreet_DatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetFilteredOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetFiltered_DatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreet_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByBuildingOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByBuilding_DatasetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByBuilding_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetKey_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByStreetKey_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByLocalityKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByLocalityKey_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByLocation_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Location2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private LocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Location_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByFreeTextOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByFreeText_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ByFreeText_CombinedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchAddress_SimpleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchAddress2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private FastAddress2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private FastAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FetchAddress_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FastAddress_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DistanceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestPostcodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestPostcode_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestPropertyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestProperty_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Nearest_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Nearest2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Nearest2_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearest_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearest2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearest2_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearest3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestRadialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NearestRadial_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearestRadialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StoredNearestRadial_DataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False when the credential choice was implied by a local-file endpoint in the
        ''' constructor, True once the constructor saw a remote endpoint or any caller assigned
        ''' UseDefaultCredentials; only the Url setter reads it, to decide whether it may change
        ''' credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowing Url setter below, so its local-file check runs
            ' against the base's initial Url while this flag still holds its default value of
            ' False.
            Me.Url = My.MySettings.Default.AlveRa_uk_co_postcodeanywhere_services_LookupUK
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting through Me goes via the shadowing setter, which sets the flag to True,
                ' so the next line must come after it to mark this choice as implied rather than
                ' explicit.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint, default credentials are left at the base value and the
                ' flag is set to True, so later Url assignments never switch credentials off.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url rather than overriding it, so code holding this object as
        ''' SoapHttpClientProtocol or WebClientProtocol reaches MyBase.Url directly and skips the
        ''' credential check in this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are switched off only when moving from a local-file endpoint
                ' to a non-local one and no caller chose credentials explicitly. Example:
                ' constructed with a local-file URL (UseDefaultCredentials True, flag False), then
                ' Url set to a remote address, this branch clears UseDefaultCredentials; had the
                ' caller assigned UseDefaultCredentials first, the flag would be True and the
                ' setting would stay as the caller left it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the flag stays False; going through Me would mark
                    ' the choice as explicit and stop later Url changes from adjusting it.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this shadows rather than overrides, so an assignment made through a base-typed
        ''' reference does not set the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment by a caller, even of the current value, pins the setting, so the
                ' Url setter will no longer change it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event uses its own delegate type named after the operation; subscribers attach with
        ''' AddHandler or Handles, and in VB a RaiseEvent with no subscribers does nothing, so no
        ''' null check is needed before raising.
        ''' </summary>
        Public Event Changes_DataSetCompleted As Changes_DataSetCompletedEventHandler
        
        Public Event CleanseCompleted As CleanseCompletedEventHandler
        
        Public Event Cleanse_DataSetCompleted As Cleanse_DataSetCompletedEventHandler
        
        Public Event BatchCleanseCompleted As BatchCleanseCompletedEventHandler
        
        Public Event BatchCleanse_DataSetCompleted As BatchCleanse_DataSetCompletedEventHandler
        
    End Class
    
End Namespace
