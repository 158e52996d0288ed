' Wraps a SOAP messaging endpoint that submits an SMS and offers it three ways: a blocking call, a
' Begin/End pair, and an event-based asynchronous call. All three pass the same four arguments in
' the same order to the base protocol's invoke methods and read element 0 of the returned array as
' a string. The event-based route sends completion through a cached callback, which copies the
' base completion arguments into a typed event argument object. The Url and UseDefaultCredentials
' properties share a flag recording whether credentials were chosen explicitly, so moving off a
' local host can drop credentials that were only defaulted.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.icetrak.www
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="IcetrakMessagingBinding", [Namespace]:="http://www.icetrak.com/messaging")>  _
    Public Class IcetrakMessaging
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first SubmitSMSAsync call and reused afterwards, so each call does not
        ''' build a new delegate.
        ''' </summary>
        Private SubmitSMSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes true once the caller sets credentials, or when the starting URL is not local.
        ''' While it is false, the Url setter may reset UseDefaultCredentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The default endpoint is not localhost, so the Else branch runs and sets the flag to
            ' true, and later Url changes never alter credentials.
            Me.Url = "http://www.icetrak.com/ws/messaging.php"
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when the old URL was local, the caller never set
                ' credentials, and the new URL is not local. For example, moving from
                ' localhost:8080 to a remote host turns off credentials that were only defaulted.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' Any assignment counts as explicit, even one that keeps the current value, and it
                ' stops the Url setter from overriding the choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event SubmitSMSCompleted As SubmitSMSCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.icetrak.com/ws/messaging.php/SubmitSMS", RequestNamespace:="http://www.icetrak.com/messaging", ResponseNamespace:="http://www.icetrak.com/messaging")>  _
        Public Function SubmitSMS(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' The argument order must match the service's parameter order. The single return value
            ' arrives as element 0.
            Dim results() As Object = Me.Invoke("SubmitSMS", New Object() {user, pass, number, message})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginSubmitSMS(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SubmitSMS", New Object() {user, pass, number, message}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSubmitSMS(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SubmitSMSAsync(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String)
            Me.SubmitSMSAsync(user, pass, number, message, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SubmitSMSAsync(ByVal user As String, ByVal pass As String, ByVal number As String, ByVal message As String, ByVal userState As Object)
            If (Me.SubmitSMSOperationCompleted Is Nothing) Then
                Me.SubmitSMSOperationCompleted = AddressOf Me.OnSubmitSMSOperationCompleted
            End If
            Me.InvokeAsync("SubmitSMS", New Object() {user, pass, number, message}, Me.SubmitSMSOperationCompleted, userState)
        End Sub
        
        Private Sub OnSubmitSMSOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached. Otherwise the completed result
            ' is discarded.
            If (Not (Me.SubmitSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results may hold nothing useful when Error is set. Reading Result in that case
                ' throws instead of returning.
                RaiseEvent SubmitSMSCompleted(Me, New SubmitSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' A URL counts as local only when its host is "localhost" (ignoring case) and its port is
        ''' 1024 or higher. So localhost:80 counts as remote. Nothing returns false before parsing,
        ''' and a malformed string makes the Uri constructor throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SubmitSMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw result array from the invoke. It stays private so that reads go through
        ''' Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws the stored error, or an InvalidOperationException if the call was
                ' cancelled, before the results are touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
