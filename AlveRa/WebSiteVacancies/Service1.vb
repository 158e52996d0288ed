' Calls a remote SOAP vacancies service over HTTP. Each of its fourteen operations is offered
' three ways: as a blocking method, as a Begin/End pair, and as an event-based Async method with a
' private completion handler. Every form passes the operation name and an object array of
' arguments to the base protocol class's Invoke, BeginInvoke or InvokeAsync, then reads the single
' return value from element 0 of the results. The async forms share one lazily created
' SendOrPostCallback per operation, which turns the base class's InvokeCompletedEventArgs into a
' typed event. The endpoint is read from application settings at construction, and the Url and
' UseDefaultCredentials overrides share one flag so that default credentials are turned on
' automatically only for a localhost endpoint and turned off again when the URL moves away from
' it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebSiteVacancies
    
    ''' <summary>
    ''' WebServiceBindingAttribute names the binding that every operation below belongs to.
    ''' DebuggerStepThrough makes stepping into these members pass over them.
    ''' DesignerCategory("code") stops the designer from treating the class as a component design
    ''' surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://drameno.org/VacanciesOnWeb/Service1")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field holds the delegate handed to InvokeAsync for one
        ''' operation. It stays Nothing until that operation's first Async call, and the same
        ''' delegate is reused for every later call.
        ''' </summary>
        Private GetVacancyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SelectedCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CountAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SectorsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VacanciesFileRefOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllVacanciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllCurrentVacanciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteVacancyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ServerPathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TextToHTMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential choice counts as settled, either because the caller set
        ''' UseDefaultCredentials or because the startup URL was not local. False only while the
        ''' constructor's automatic choice for a localhost URL still stands, which is the one case
        ''' the Url setter may undo.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from settings, then decides default credentials from that endpoint.
        ''' The order matters: the local check runs against the URL just stored.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below, whose first test looks at
            ' the base URL held before this assignment. The local check builds a System.Uri, so a
            ' settings value that is not an absolute URI makes construction throw.
            Me.Url = My.MySettings.Default.AlveRa_WebSiteVacancies_Service1
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing property, which also sets the flag to True. The
                ' following statement must come after it, or the automatic choice would look
                ' explicit and the Url setter could never drop it.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Settles the choice at once, so a later Url change never touches
                ' UseDefaultCredentials for a client that started remote.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url, so assignments made through a variable of this class get the
        ''' credential check. An assignment made through a base-class reference bypasses it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: built with localhost on port 8080, credentials are on and the flag is
                ' False. Setting Url to a remote host makes all three tests true, so default
                ' credentials are dropped. Setting it to localhost on port 9090 keeps them. If the
                ' caller has set UseDefaultCredentials, the flag is True and nothing changes here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False; going through
                    ' Me.UseDefaultCredentials would mark the choice as the caller's.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the test, because the test must compare the old base URL with
                ' the new value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment by a caller is recorded as explicit,
        ''' which keeps the Url setter from overriding it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised at most once per matching Async call, from its
        ''' On…OperationCompleted handler. If nobody has subscribed, the result is discarded.
        ''' </summary>
        Public Event GetVacancyCompleted As GetVacancyCompletedEventHandler
        
        Public Event CountCompleted As CountCompletedEventHandler
        
        Public Event SelectedCountCompleted As SelectedCountCompletedEventHandler
        
        Public Event CountAllCompleted As CountAllCompletedEventHandler
        
        Public Event ItemCompleted As ItemCompletedEventHandler
        
        Public Event SectorsCompleted As SectorsCompletedEventHandler
        
        Public Event VacanciesFileRefCompleted As VacanciesFileRefCompletedEventHandler
        
        Public Event UpDateCompleted As UpDateCompletedEventHandler
        
        Public Event GetAllVacanciesCompleted As GetAllVacanciesCompletedEventHandler
        
        Public Event GetAllCurrentVacanciesCompleted As GetAllCurrentVacanciesCompletedEventHandler
        
        Public Event DeleteVacancyCompleted As DeleteVacancyCompletedEventHandler
        
        Public Event VersionCompleted As VersionCompletedEventHandler
        
        Public Event ServerPathCompleted As ServerPathCompletedEventHandler
        
        Public Event TextToHTMLCompleted As TextToHTMLCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: the request body is one element named after the operation, in
        ''' the service namespace, with one child per parameter. The first argument is sent as the
        ''' SOAPAction header. All fourteen operations in this class use this same shape and differ
        ''' only in name and parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/GetVacancy", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVacancy(ByVal JobNo As String) As System.Data.DataSet
            ' The string must equal this method's own name, because Invoke looks the method up on
            ' this class to find its serialization metadata. Values are paired with the signature
            ' by position. The call blocks until the reply arrives, and SOAP faults surface here
            ' as SoapException.
            Dim results() As Object = Me.Invoke("GetVacancy", New Object() {JobNo})
            ' Index 0 holds the return value; out or ByRef values would follow it, but there are
            ' none. CType of Nothing yields Nothing, so an empty DataSet element reaches the
            ' caller as Nothing rather than failing here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs on a worker thread, not the
        ''' caller's, and asyncState comes back through the IAsyncResult.
        ''' </summary>
        Public Function BeginGetVacancy(ByVal JobNo As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVacancy", New Object() {JobNo}, callback, asyncState)
        End Function
        
        Public Function EndGetVacancy(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the call is still running and rethrows any failure here, so it
            ' must be called once with the IAsyncResult from the matching Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so this call carries no object that CancelAsync could later
        ''' name.
        ''' </summary>
        Public Overloads Sub GetVacancyAsync(ByVal JobNo As String)
            Me.GetVacancyAsync(JobNo, Nothing)
        End Sub
        
        Public Overloads Sub GetVacancyAsync(ByVal JobNo As String, ByVal userState As Object)
            ' Created on first use and then kept, so repeated calls give InvokeAsync the same
            ' delegate instead of a new one each time.
            If (Me.GetVacancyOperationCompleted Is Nothing) Then
                Me.GetVacancyOperationCompleted = AddressOf Me.OnGetVacancyOperationCompleted
            End If
            ' Returns at once. The base class captures the caller's synchronization context, so on
            ' a UI thread the callback, and thus the event, runs back on that thread. The base
            ' class rejects two outstanding calls that share the same non-null userState.
            Me.InvokeAsync("GetVacancy", New Object() {JobNo}, Me.GetVacancyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVacancyOperationCompleted(ByVal arg As Object)
            ' GetVacancyCompletedEvent is the backing field Visual Basic creates for the event.
            ' Testing it skips building event args when nothing listens.
            If (Not (Me.GetVacancyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. A handler
                ' should check Error and Cancelled before using the result.
                RaiseEvent GetVacancyCompleted(Me, New GetVacancyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No parameters, so the wrapped request element is sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/Count", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Count() As Integer
            ' An upper bound of -1 gives a zero-length array, matching the empty parameter list of
            ' Count.
            Dim results() As Object = Me.Invoke("Count", New Object(-1) {})
            ' Unboxes the Integer that the deserializer placed in the results.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Uses the same empty argument array as the blocking form, so both paths send an identical
        ''' request.
        ''' </summary>
        Public Function BeginCount(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Count", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndCount(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CountAsync()
            Me.CountAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate pattern as the other operations; each operation's callback field is
        ''' separate, so they do not interfere.
        ''' </summary>
        Public Overloads Sub CountAsync(ByVal userState As Object)
            If (Me.CountOperationCompleted Is Nothing) Then
                Me.CountOperationCompleted = AddressOf Me.OnCountOperationCompleted
            End If
            Me.InvokeAsync("Count", New Object(-1) {}, Me.CountOperationCompleted, userState)
        End Sub
        
        Private Sub OnCountOperationCompleted(ByVal arg As Object)
            ' The test and the raise both use the event's backing field, so a handler removed
            ' before completion is simply not called.
            If (Not (Me.CountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CountCompleted(Me, New CountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Search is sent as a single string element; how it is matched is decided by the service,
        ''' not here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/SelectedCount", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectedCount(ByVal Search As String) As Integer
            ' The one-element array carries Search, and the Integer result is unboxed from index
            ' 0.
            Dim results() As Object = Me.Invoke("SelectedCount", New Object() {Search})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginSelectedCount(ByVal Search As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SelectedCount", New Object() {Search}, callback, asyncState)
        End Function
        
        Public Function EndSelectedCount(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SelectedCountAsync(ByVal Search As String)
            Me.SelectedCountAsync(Search, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState travels with the request and returns in SelectedCountCompletedEventArgs,
        ''' letting one handler tell apart several searches sent at once.
        ''' </summary>
        Public Overloads Sub SelectedCountAsync(ByVal Search As String, ByVal userState As Object)
            If (Me.SelectedCountOperationCompleted Is Nothing) Then
                Me.SelectedCountOperationCompleted = AddressOf Me.OnSelectedCountOperationCompleted
            End If
            Me.InvokeAsync("SelectedCount", New Object() {Search}, Me.SelectedCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectedCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectedCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectedCountCompleted(Me, New SelectedCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, like Count, but calls a separate service operation with its own
        ''' SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/CountAll", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CountAll() As Integer
            Dim results() As Object = Me.Invoke("CountAll", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginCountAll(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke needs the operation name just as Invoke does; a mismatch with this
            ' class's method name fails when the call is made.
            Return Me.BeginInvoke("CountAll", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndCountAll(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CountAllAsync()
            Me.CountAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub CountAllAsync(ByVal userState As Object)
            If (Me.CountAllOperationCompleted Is Nothing) Then
                Me.CountAllOperationCompleted = AddressOf Me.OnCountAllOperationCompleted
            End If
            Me.InvokeAsync("CountAll", New Object(-1) {}, Me.CountAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnCountAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.CountAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CountAllCompleted(Me, New CountAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameters are Search then Index. The array below must keep that order, because Invoke
        ''' binds values by position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/Item", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Item(ByVal Search As String, ByVal Index As Integer) As System.Data.DataSet
            ' Index is boxed into the object array and written as an integer element. The returned
            ' DataSet is cast from index 0.
            Dim results() As Object = Me.Invoke("Item", New Object() {Search, Index})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginItem(ByVal Search As String, ByVal Index As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Item", New Object() {Search, Index}, callback, asyncState)
        End Function
        
        Public Function EndItem(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ItemAsync(ByVal Search As String, ByVal Index As Integer)
            Me.ItemAsync(Search, Index, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Async form takes the same two values plus userState, and builds the same two-element
        ''' array as the blocking call.
        ''' </summary>
        Public Overloads Sub ItemAsync(ByVal Search As String, ByVal Index As Integer, ByVal userState As Object)
            If (Me.ItemOperationCompleted Is Nothing) Then
                Me.ItemOperationCompleted = AddressOf Me.OnItemOperationCompleted
            End If
            Me.InvokeAsync("Item", New Object() {Search, Index}, Me.ItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.ItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ItemCompleted(Me, New ItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet; the base serializer rebuilds it from the schema and data carried in
        ''' the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/Sectors", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Sectors() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Sectors", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginSectors(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Sectors", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' If the reply held no DataSet element, this returns Nothing rather than an empty DataSet.
        ''' </summary>
        Public Function EndSectors(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SectorsAsync()
            Me.SectorsAsync(Nothing)
        End Sub
        
        Public Overloads Sub SectorsAsync(ByVal userState As Object)
            If (Me.SectorsOperationCompleted Is Nothing) Then
                Me.SectorsOperationCompleted = AddressOf Me.OnSectorsOperationCompleted
            End If
            Me.InvokeAsync("Sectors", New Object(-1) {}, Me.SectorsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSectorsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SectorsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SectorsCompleted(Me, New SectorsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a single String read from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/VacanciesFileRef", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VacanciesFileRef() As String
            Dim results() As Object = Me.Invoke("VacanciesFileRef", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginVacanciesFileRef(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("VacanciesFileRef", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndVacanciesFileRef(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VacanciesFileRefAsync()
            Me.VacanciesFileRefAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' As with every other operation, the delegate is created once and shared by all later
        ''' VacanciesFileRefAsync calls on this instance.
        ''' </summary>
        Public Overloads Sub VacanciesFileRefAsync(ByVal userState As Object)
            If (Me.VacanciesFileRefOperationCompleted Is Nothing) Then
                Me.VacanciesFileRefOperationCompleted = AddressOf Me.OnVacanciesFileRefOperationCompleted
            End If
            Me.InvokeAsync("VacanciesFileRef", New Object(-1) {}, Me.VacanciesFileRefOperationCompleted, userState)
        End Sub
        
        Private Sub OnVacanciesFileRefOperationCompleted(ByVal arg As Object)
            If (Not (Me.VacanciesFileRefCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VacanciesFileRefCompleted(Me, New VacanciesFileRefCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole DataSet, serialized with its schema, together with ClientPassword as an
        ''' ordinary string element of the same body. The returned String is whatever text the
        ''' service composes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/UpDate", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpDate(ByVal Job As System.Data.DataSet, ByVal ClientPassword As String) As String
            ' Job comes first and ClientPassword second, the order of this method's parameters.
            Dim results() As Object = Me.Invoke("UpDate", New Object() {Job, ClientPassword})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginUpDate(ByVal Job As System.Data.DataSet, ByVal ClientPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UpDate", New Object() {Job, ClientPassword}, callback, asyncState)
        End Function
        
        Public Function EndUpDate(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpDateAsync(ByVal Job As System.Data.DataSet, ByVal ClientPassword As String)
            Me.UpDateAsync(Job, ClientPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet passed as Job is serialized when the request is written, so changes made to
        ''' it after this call returns may or may not be sent.
        ''' </summary>
        Public Overloads Sub UpDateAsync(ByVal Job As System.Data.DataSet, ByVal ClientPassword As String, ByVal userState As Object)
            If (Me.UpDateOperationCompleted Is Nothing) Then
                Me.UpDateOperationCompleted = AddressOf Me.OnUpDateOperationCompleted
            End If
            Me.InvokeAsync("UpDate", New Object() {Job, ClientPassword}, Me.UpDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' On failure the event still fires, carrying the exception in Error, so a handler sees the
        ''' outcome whether or not the update succeeded.
        ''' </summary>
        Private Sub OnUpDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpDateCompleted(Me, New UpDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a DataSet. It is a separate service operation from
        ''' GetAllCurrentVacancies, with its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/GetAllVacancies", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllVacancies() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetAllVacancies", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetAllVacancies(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAllVacancies", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetAllVacancies(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAllVacanciesAsync()
            Me.GetAllVacanciesAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAllVacanciesAsync(ByVal userState As Object)
            If (Me.GetAllVacanciesOperationCompleted Is Nothing) Then
                Me.GetAllVacanciesOperationCompleted = AddressOf Me.OnGetAllVacanciesOperationCompleted
            End If
            Me.InvokeAsync("GetAllVacancies", New Object(-1) {}, Me.GetAllVacanciesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires only for GetAllVacanciesAsync calls; Begin/End and blocking calls never raise this
        ''' event.
        ''' </summary>
        Private Sub OnGetAllVacanciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllVacanciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllVacanciesCompleted(Me, New GetAllVacanciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetAllVacancies but a distinct operation; which rows each one returns is
        ''' decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/GetAllCurrentVacancies", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllCurrentVacancies() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetAllCurrentVacancies", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGetAllCurrentVacancies(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAllCurrentVacancies", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetAllCurrentVacancies(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAllCurrentVacanciesAsync()
            Me.GetAllCurrentVacanciesAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAllCurrentVacanciesAsync(ByVal userState As Object)
            If (Me.GetAllCurrentVacanciesOperationCompleted Is Nothing) Then
                Me.GetAllCurrentVacanciesOperationCompleted = AddressOf Me.OnGetAllCurrentVacanciesOperationCompleted
            End If
            Me.InvokeAsync("GetAllCurrentVacancies", New Object(-1) {}, Me.GetAllCurrentVacanciesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllCurrentVacanciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllCurrentVacanciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllCurrentVacanciesCompleted(Me, New GetAllCurrentVacanciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is spelled ClientPassWord. Wrapped element names come from parameter
        ''' names, so renaming either parameter changes the XML sent to the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/DeleteVacancy", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteVacancy(ByVal JobNo As String, ByVal ClientPassWord As String) As String
            ' JobNo and ClientPassWord are sent in this order, each as a string element.
            Dim results() As Object = Me.Invoke("DeleteVacancy", New Object() {JobNo, ClientPassWord})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginDeleteVacancy(ByVal JobNo As String, ByVal ClientPassWord As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteVacancy", New Object() {JobNo, ClientPassWord}, callback, asyncState)
        End Function
        
        Public Function EndDeleteVacancy(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DeleteVacancyAsync(ByVal JobNo As String, ByVal ClientPassWord As String)
            Me.DeleteVacancyAsync(JobNo, ClientPassWord, Nothing)
        End Sub
        
        ''' <summary>
        ''' The caller's userState is what CancelAsync must receive to cancel this particular
        ''' deletion while it is pending.
        ''' </summary>
        Public Overloads Sub DeleteVacancyAsync(ByVal JobNo As String, ByVal ClientPassWord As String, ByVal userState As Object)
            If (Me.DeleteVacancyOperationCompleted Is Nothing) Then
                Me.DeleteVacancyOperationCompleted = AddressOf Me.OnDeleteVacancyOperationCompleted
            End If
            Me.InvokeAsync("DeleteVacancy", New Object() {JobNo, ClientPassWord}, Me.DeleteVacancyOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteVacancyOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteVacancyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteVacancyCompleted(Me, New DeleteVacancyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns the service's answer as a String; nothing is parsed or
        ''' compared on the client.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/Version", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Version() As String
            Dim results() As Object = Me.Invoke("Version", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Version", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VersionAsync()
            Me.VersionAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Repeated VersionAsync calls may be outstanding together, as long as each non-null
        ''' userState is distinct.
        ''' </summary>
        Public Overloads Sub VersionAsync(ByVal userState As Object)
            If (Me.VersionOperationCompleted Is Nothing) Then
                Me.VersionOperationCompleted = AddressOf Me.OnVersionOperationCompleted
            End If
            Me.InvokeAsync("Version", New Object(-1) {}, Me.VersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.VersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VersionCompleted(Me, New VersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a String computed on the server, not on this machine.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/ServerPath", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ServerPath() As String
            Dim results() As Object = Me.Invoke("ServerPath", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginServerPath(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ServerPath", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndServerPath(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ServerPathAsync()
            Me.ServerPathAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported through ServerPathCompleted on the captured context, in the same
        ''' way as every other Async method here.
        ''' </summary>
        Public Overloads Sub ServerPathAsync(ByVal userState As Object)
            If (Me.ServerPathOperationCompleted Is Nothing) Then
                Me.ServerPathOperationCompleted = AddressOf Me.OnServerPathOperationCompleted
            End If
            Me.InvokeAsync("ServerPath", New Object(-1) {}, Me.ServerPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.ServerPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerPathCompleted(Me, New ServerPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The text is sent to the service and the converted text comes back; no conversion happens
        ''' locally, so each call costs a network round trip.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://drameno.org/VacanciesOnWeb/Service1/TextToHTML", RequestNamespace:="http://drameno.org/VacanciesOnWeb/Service1", ResponseNamespace:="http://drameno.org/VacanciesOnWeb/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TextToHTML(ByVal str As String) As String
            ' str is the only argument, and the converted String is read from index 0.
            Dim results() As Object = Me.Invoke("TextToHTML", New Object() {str})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTextToHTML(ByVal str As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TextToHTML", New Object() {str}, callback, asyncState)
        End Function
        
        Public Function EndTextToHTML(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TextToHTMLAsync(ByVal str As String)
            Me.TextToHTMLAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds OnTextToHTMLOperationCompleted and then starts the request. The event
        ''' carries the converted text or the error.
        ''' </summary>
        Public Overloads Sub TextToHTMLAsync(ByVal str As String, ByVal userState As Object)
            If (Me.TextToHTMLOperationCompleted Is Nothing) Then
                Me.TextToHTMLOperationCompleted = AddressOf Me.OnTextToHTMLOperationCompleted
            End If
            Me.InvokeAsync("TextToHTML", New Object() {str}, Me.TextToHTMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnTextToHTMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.TextToHTMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TextToHTMLCompleted(Me, New TextToHTMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending InvokeAsync call that was started with this same userState object.
        ''' Its Completed event then fires with Cancelled set to True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Counts a URL as local only when its host name is localhost and its port is 1024 or
        ''' above. This result decides whether the constructor turns on default credentials and
        ''' whether the Url setter turns them off.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' An unset URL counts as not local, and returning here also keeps the Uri constructor
            ' from seeing it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed string; that exception passes
            ' out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
