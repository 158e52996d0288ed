' Client for a remote SOAP messaging service that submits one SMS per call, offered as a blocking
' call, as a Begin/End pair and as an event-based async method. The constructor takes the endpoint
' URL from application settings. A localhost check on the URL, together with a flag recording
' whether UseDefaultCredentials was set explicitly, decides whether default credentials are sent.
' The async path reuses one callback delegate, which turns the framework's completion data into
' SubmitSMSCompletedEventArgs and raises SubmitSMSCompleted.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.icetrak.messaging
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="IcetrakMessagingBinding", [Namespace]:="http://www.icetrak.com/messaging")>  _
    Public Class IcetrakMessaging
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private SubmitSMSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on automatically for a local URL; any
        ''' explicit set makes it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.AlveRa_com_icetrak_messaging_IcetrakMessaging
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed setter, which sets the flag to True. The next line
                ' must follow to reset it, or a later move to a remote URL would keep sending
                ' default credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Starting on a remote URL counts as explicit, so later Url changes never touch
                ' UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Clears default credentials only when moving from a local URL to a non-local one
                ' while they were on automatically. Moving from localhost on port 8080 to a remote
                ' host clears them, unless the caller set UseDefaultCredentials.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Uses MyBase so the flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event SubmitSMSCompleted As SubmitSMSCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://messaging.icetrak.com/ws/messaging.php/SubmitSMS", RequestNamespace:="http://www.icetrak.com/messaging", ResponseNamespace:="http://www.icetrak.com/messaging")>  _
        Public Function SubmitSMS(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Arguments go by position in the order the RPC method expects, and the first reply
            ' element, named return, is the string result.
            Dim results() As Object = Me.Invoke("SubmitSMS", New Object() {user, pass, number, message})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginSubmitSMS(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SubmitSMS", New Object() {user, pass, number, message}, callback, asyncState)
        End Function
        
        Public Function EndSubmitSMS(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SubmitSMSAsync(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String)
            Me.SubmitSMSAsync(user, pass, number, message, Nothing)
        End Sub
        
        Public Overloads Sub SubmitSMSAsync(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String, ByVal userState As Object)
            ' Built on first use and reused for every later async call on this instance.
            If (Me.SubmitSMSOperationCompleted Is Nothing) Then
                Me.SubmitSMSOperationCompleted = AddressOf Me.OnSubmitSMSOperationCompleted
            End If
            Me.InvokeAsync("SubmitSMS", New Object() {user, pass, number, message}, Me.SubmitSMSOperationCompleted, userState)
        End Sub
        
        Private Sub OnSubmitSMSOperationCompleted(ByVal arg As Object)
            ' SubmitSMSCompletedEvent is the event's hidden backing field, so with no handler
            ' attached the completion data is dropped.
            If (Not (Me.SubmitSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SubmitSMSCompleted(Me, New SubmitSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Localhost on port 8080 gives True, localhost on port 80 gives False, and the host
            ' match ignores case. New Uri throws on a relative or malformed URL.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SubmitSMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
