' Sends address-lookup requests to a remote SOAP service and returns the deserialized replies, as
' part of a client class derived from SoapHttpClientProtocol. Each operation can be called in up
' to three ways, all using the same wire mapping: a blocking method over Invoke, a Begin/End pair
' over BeginInvoke and EndInvoke, and event-style Async overloads over InvokeAsync. The event
' style creates one completion delegate per operation on first use and stores it in a field. That
' delegate's handler turns the framework's InvokeCompletedEventArgs into a typed Completed event.
' Most operations have a typed-result form and a _DataSet form that sends the same arguments but
' returns a DataSet.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion target for the event-style FetchAddress3 call. The framework calls it through
        ''' the SendOrPostCallback stored for that operation, on the synchronization context that
        ''' was current when the call began, so in a UI application it runs on the thread that
        ''' started the call.
        ''' </summary>
        Private Sub OnFetchAddress3OperationCompleted(ByVal arg As Object)
            ' FetchAddress3CompletedEvent is the hidden delegate field VB generates for the
            ' FetchAddress3Completed event. When no handler is attached it is Nothing, and the
            ' outcome of the call, including any error or cancellation, is dropped without notice.
            If (Not (Me.FetchAddress3CompletedEvent) Is Nothing) Then
                ' The parameter is typed Object because SendOrPostCallback takes Object. The
                ' framework passes an InvokeCompletedEventArgs, so this cast fails only if some
                ' other caller passes a different object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the raw object array from the reply, with the return value at index
                ' 0. Error, Cancelled and UserState are passed through unchanged, so a handler can
                ' tell which call finished and whether it failed.
                RaiseEvent FetchAddress3Completed(Me, New FetchAddress3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sets the SOAPAction value and the request and response namespace. Literal use with
        ''' Wrapped style sends the arguments as child elements of one element named after the
        ''' operation, and each child is named after its VB parameter, so renaming a parameter here
        ''' changes what goes on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FastAddress3", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FastAddress3(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String) As AddressResults2
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the method name exactly. It maps the array to the parameters by position:
            ' Postcode, Building, Language, ContentType, then AccountCode, LicenseKey, MachineId
            ' and Options. A SOAP fault is thrown as a SoapException, not returned.
            Dim results() As Object = Me.Invoke("FastAddress3", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options})
            ' The reply array holds the return value first and any out values after it, and this
            ' operation has no out values. CType returns Nothing when the deserialized value is
            ' Nothing, and throws InvalidCastException if it is some other type.
            Return CType(results(0),AddressResults2)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking and returns at once. The callback, if given,
        ''' runs on a worker thread when the reply arrives, not on the caller's synchronization
        ''' context. asyncState is not sent to the server and comes back only through
        ''' IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginFastAddress3(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FastAddress3", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, callback, asyncState)
        End Function
        
        Public Function EndFastAddress3(ByVal asyncResult As System.IAsyncResult) As AddressResults2
            ' If the request is still running, EndInvoke blocks until it finishes. It then
            ' rethrows any exception the request raised, so failures surface here and not in
            ' BeginFastAddress3.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),AddressResults2)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. The framework tracks pending
        ''' event-style calls by userState, so only one call started this way can be outstanding on
        ''' this instance at a time.
        ''' </summary>
        Public Overloads Sub FastAddress3Async(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String)
            Me.FastAddress3Async(Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns immediately and reports the reply by raising FastAddress3Completed. userState
        ''' identifies this call to CancelAsync and is echoed in the event arguments. Overlapping
        ''' calls need distinct userState values, otherwise the framework rejects the second with an
        ''' InvalidOperationException.
        ''' </summary>
        Public Overloads Sub FastAddress3Async(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal userState As Object)
            ' The completion delegate is created on first use and kept in
            ' FastAddress3OperationCompleted, so every later call reuses the same instance.
            If (Me.FastAddress3OperationCompleted Is Nothing) Then
                Me.FastAddress3OperationCompleted = AddressOf Me.OnFastAddress3OperationCompleted
            End If
            ' Uses the same name string and argument order as the blocking FastAddress3. The
            ' framework captures the current synchronization context here, and that context
            ' decides which thread OnFastAddress3OperationCompleted later runs on.
            Me.InvokeAsync("FastAddress3", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, Me.FastAddress3OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the outcome of every FastAddress3Async call, whether it succeeded, faulted or
        ''' was cancelled, and forwards it as one FastAddress3Completed event. It never reads the
        ''' result itself, so a faulted call throws nothing at this point.
        ''' </summary>
        Private Sub OnFastAddress3OperationCompleted(ByVal arg As Object)
            If (Not (Me.FastAddress3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FastAddress3Completed(Me, New FastAddress3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A typed operation and its _DataSet twin differ only by suffix in this attribute string
        ''' and in the Invoke name strings. When copying one block to create another, both strings
        ''' must be changed together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Browse", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Browse(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' A three-element array of AccountCode, LicenseKey and MachineId, matched by position
            ' to the method's parameters. Browse sends no other input.
            Dim results() As Object = Me.Invoke("Browse", New Object() {AccountCode, LicenseKey, MachineId})
            ' InterimResults is also the result type of ByArea, ByPostcode, ByPostcodeFiltered and
            ' ByCoordinates, so code that accepts InterimResults can take a reply from any of
            ' them.
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Sends the same three values as Browse. The callback and asyncState stay on the client
        ''' and are not added to the request array.
        ''' </summary>
        Public Function BeginBrowse(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Browse", New Object() {AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' When called before the callback has fired, this blocks until the Browse request
        ''' completes. It raises the request's exception, if any, on the calling thread.
        ''' </summary>
        Public Function EndBrowse(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        Public Overloads Sub BrowseAsync(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.BrowseAsync(AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets BrowseOperationCompleted on first use, then queues the request. Errors from the
        ''' request itself arrive in the Error property of BrowseCompleted's arguments and are not
        ''' thrown from this call.
        ''' </summary>
        Public Overloads Sub BrowseAsync(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.BrowseOperationCompleted Is Nothing) Then
                Me.BrowseOperationCompleted = AddressOf Me.OnBrowseOperationCompleted
            End If
            Me.InvokeAsync("Browse", New Object() {AccountCode, LicenseKey, MachineId}, Me.BrowseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If nothing handles BrowseCompleted when the reply arrives, the outcome is discarded.
        ''' Attach the handler before calling BrowseAsync so that a fast reply is not missed.
        ''' </summary>
        Private Sub OnBrowseOperationCompleted(ByVal arg As Object)
            If (Not (Me.BrowseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BrowseCompleted(Me, New BrowseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the same request as Browse, but the reply is read as a DataSet. A DataSet carries
        ''' its own schema, so callers read tables and columns by name instead of through typed
        ''' properties.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Browse_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Browse_DataSet(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Browse_DataSet", New Object() {AccountCode, LicenseKey, MachineId})
            ' A reply that deserializes to Nothing casts to Nothing here, and any later access to
            ' Tables on it would throw NullReferenceException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Same three arguments as BeginBrowse; only the operation name differs.
        ''' </summary>
        Public Function BeginBrowse_DataSet(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Browse_DataSet", New Object() {AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unpacks index 0 of the EndInvoke array as a DataSet, matching the blocking
        ''' Browse_DataSet.
        ''' </summary>
        Public Function EndBrowse_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Browse_DataSetAsync(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Browse_DataSetAsync(AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Browse_DataSet has its own completion field and event, separate from Browse's, so
        ''' handlers attached to BrowseCompleted never see these replies.
        ''' </summary>
        Public Overloads Sub Browse_DataSetAsync(ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.Browse_DataSetOperationCompleted Is Nothing) Then
                Me.Browse_DataSetOperationCompleted = AddressOf Me.OnBrowse_DataSetOperationCompleted
            End If
            Me.InvokeAsync("Browse_DataSet", New Object() {AccountCode, LicenseKey, MachineId}, Me.Browse_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises Browse_DataSetCompleted with the Results array unchanged, with the DataSet at
        ''' index 0.
        ''' </summary>
        Private Sub OnBrowse_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.Browse_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Browse_DataSetCompleted(Me, New Browse_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ByArea sends Area as the first element, before the account values. Otherwise the request
        ''' has the same shape as Browse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByArea", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByArea(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' For example, ByArea("X", a, l, m) sends the array {"X", a, l, m}. All four values
            ' are strings, so swapping two entries here would send Area in the AccountCode element
            ' with no compile-time error.
            Dim results() As Object = Me.Invoke("ByArea", New Object() {Area, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begin form of ByArea; Area still leads the array and the callback arguments follow the
        ''' four strings.
        ''' </summary>
        Public Function BeginByArea(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByArea", New Object() {Area, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult returned by BeginByArea, and casts index 0 of the reply
        ''' to InterimResults.
        ''' </summary>
        Public Function EndByArea(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        Public Overloads Sub ByAreaAsync(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByAreaAsync(Area, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call in event style; completion is raised as ByAreaCompleted through
        ''' OnByAreaOperationCompleted.
        ''' </summary>
        Public Overloads Sub ByAreaAsync(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByAreaOperationCompleted Is Nothing) Then
                Me.ByAreaOperationCompleted = AddressOf Me.OnByAreaOperationCompleted
            End If
            Me.InvokeAsync("ByArea", New Object() {Area, AccountCode, LicenseKey, MachineId}, Me.ByAreaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per ByAreaAsync call. Two overlapping calls raise ByAreaCompleted twice, and
        ''' the two events can be told apart only by the UserState each call was started with.
        ''' </summary>
        Private Sub OnByAreaOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByAreaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByAreaCompleted(Me, New ByAreaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet counterpart of ByArea, with the identical four-string argument list in the same
        ''' order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByArea_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByArea_DataSet(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ByArea_DataSet", New Object() {Area, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginByArea_DataSet(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByArea_DataSet", New Object() {Area, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts index 0 of the reply to DataSet, matching the blocking ByArea_DataSet.
        ''' </summary>
        Public Function EndByArea_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ByArea_DataSetAsync(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByArea_DataSetAsync(Area, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own completion field, ByArea_DataSetOperationCompleted, set on first use; it
        ''' shares no delegate with ByAreaAsync.
        ''' </summary>
        Public Overloads Sub ByArea_DataSetAsync(ByVal Area As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByArea_DataSetOperationCompleted Is Nothing) Then
                Me.ByArea_DataSetOperationCompleted = AddressOf Me.OnByArea_DataSetOperationCompleted
            End If
            Me.InvokeAsync("ByArea_DataSet", New Object() {Area, AccountCode, LicenseKey, MachineId}, Me.ByArea_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Checks that a handler is attached, then raises ByArea_DataSetCompleted with the
        ''' unchanged Results array and status values.
        ''' </summary>
        Private Sub OnByArea_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByArea_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByArea_DataSetCompleted(Me, New ByArea_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by a single Postcode string. This method sends the value exactly as passed,
        ''' with no trimming or case change, so any normalization must happen before the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPostcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPostcode(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Array order is Postcode, AccountCode, LicenseKey, MachineId, which matches the
            ' parameter order Invoke maps by position.
            Dim results() As Object = Me.Invoke("ByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begin form of ByPostcode. The callback receives asyncState back through IAsyncResult,
        ''' and EndByPostcode must be called to get the result or the error.
        ''' </summary>
        Public Function BeginByPostcode(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Has the same InterimResults cast as the blocking ByPostcode, and rethrows the request's
        ''' exception if it failed.
        ''' </summary>
        Public Function EndByPostcode(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        Public Overloads Sub ByPostcodeAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPostcodeAsync(Postcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is stored once in ByPostcodeOperationCompleted. A second pending
        ''' call needs a different userState from the first.
        ''' </summary>
        Public Overloads Sub ByPostcodeAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByPostcodeOperationCompleted Is Nothing) Then
                Me.ByPostcodeOperationCompleted = AddressOf Me.OnByPostcodeOperationCompleted
            End If
            Me.InvokeAsync("ByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, Me.ByPostcodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the outcome as ByPostcodeCompleted, and raises nothing when no handler is
        ''' attached at the moment the reply arrives.
        ''' </summary>
        Private Sub OnByPostcodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByPostcodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByPostcodeCompleted(Me, New ByPostcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet twin of ByPostcode, taking the same four arguments in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPostcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPostcode_DataSet(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginByPostcode_DataSet(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts index 0 to DataSet and rethrows any failure from the request started by
        ''' BeginByPostcode_DataSet.
        ''' </summary>
        Public Function EndByPostcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ByPostcode_DataSetAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPostcode_DataSetAsync(Postcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Gives ByPostcode_DataSet its own completion field and event, independent of
        ''' ByPostcodeAsync.
        ''' </summary>
        Public Overloads Sub ByPostcode_DataSetAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByPostcode_DataSetOperationCompleted Is Nothing) Then
                Me.ByPostcode_DataSetOperationCompleted = AddressOf Me.OnByPostcode_DataSetOperationCompleted
            End If
            Me.InvokeAsync("ByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, Me.ByPostcode_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByPostcode_DataSetCompleted with the DataSet at index 0 of the unchanged Results
        ''' array.
        ''' </summary>
        Private Sub OnByPostcode_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByPostcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByPostcode_DataSetCompleted(Me, New ByPostcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns CombinedResults. Unlike FastAddress3, it takes Language and ContentType after
        ''' MachineId rather than before AccountCode, so argument arrays must not be copied between
        ''' the two operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPostcode_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPostcode_Combined(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' Six elements: Postcode, AccountCode, LicenseKey, MachineId, Language, ContentType.
            ' XmlSerializer writes the two enum values as member names unless those members carry
            ' an XmlEnumAttribute, so renaming an enLanguage or enContentType member can change
            ' what is sent.
            Dim results() As Object = Me.Invoke("ByPostcode_Combined", New Object() {Postcode, AccountCode, LicenseKey, MachineId, Language, ContentType})
            Return CType(results(0),CombinedResults)
        End Function
        
        ''' <summary>
        ''' Carries the same six values, followed by callback and asyncState, which are kept out of
        ''' the request.
        ''' </summary>
        Public Function BeginByPostcode_Combined(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPostcode_Combined", New Object() {Postcode, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts index 0 of the reply to CombinedResults; this result type is distinct from the
        ''' InterimResults used by the plain ByPostcode.
        ''' </summary>
        Public Function EndByPostcode_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CombinedResults)
        End Function
        
        Public Overloads Sub ByPostcode_CombinedAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            Me.ByPostcode_CombinedAsync(Postcode, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate on first use and keeps it in
        ''' ByPostcode_CombinedOperationCompleted for every later call.
        ''' </summary>
        Public Overloads Sub ByPostcode_CombinedAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            If (Me.ByPostcode_CombinedOperationCompleted Is Nothing) Then
                Me.ByPostcode_CombinedOperationCompleted = AddressOf Me.OnByPostcode_CombinedOperationCompleted
            End If
            Me.InvokeAsync("ByPostcode_Combined", New Object() {Postcode, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByPostcode_CombinedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByPostcode_CombinedCompleted only if a handler is attached. The error,
        ''' cancellation flag and user state are passed along as received.
        ''' </summary>
        Private Sub OnByPostcode_CombinedOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByPostcode_CombinedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByPostcode_CombinedCompleted(Me, New ByPostcode_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds Building between Postcode and AccountCode. Both strings go to the service, and this
        ''' client applies no filtering of its own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPostcodeFiltered", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPostcodeFiltered(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' For example, ByPostcodeFiltered(p, b, a, l, m) sends {p, b, a, l, m}. A Nothing
            ' Building stays Nothing in the array, and XmlSerializer's handling of null strings
            ' decides how it is written.
            Dim results() As Object = Me.Invoke("ByPostcodeFiltered", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begin form with the same five strings in the same order, followed by the callback
        ''' values.
        ''' </summary>
        Public Function BeginByPostcodeFiltered(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPostcodeFiltered", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts the completed reply to InterimResults, the same type as the unfiltered ByPostcode.
        ''' </summary>
        Public Function EndByPostcodeFiltered(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        Public Overloads Sub ByPostcodeFilteredAsync(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPostcodeFilteredAsync(Postcode, Building, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Stores the completion delegate in ByPostcodeFilteredOperationCompleted on first use,
        ''' then queues the five-string request.
        ''' </summary>
        Public Overloads Sub ByPostcodeFilteredAsync(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByPostcodeFilteredOperationCompleted Is Nothing) Then
                Me.ByPostcodeFilteredOperationCompleted = AddressOf Me.OnByPostcodeFilteredOperationCompleted
            End If
            Me.InvokeAsync("ByPostcodeFiltered", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId}, Me.ByPostcodeFilteredOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the outcome as ByPostcodeFilteredCompleted, and discards it when no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnByPostcodeFilteredOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByPostcodeFilteredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByPostcodeFilteredCompleted(Me, New ByPostcodeFilteredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet twin of ByPostcodeFiltered, with Building again second in the argument list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPostcodeFiltered_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPostcodeFiltered_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ByPostcodeFiltered_DataSet", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginByPostcodeFiltered_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPostcodeFiltered_DataSet", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts index 0 of the reply to DataSet after EndInvoke has waited for the request or
        ''' rethrown its failure.
        ''' </summary>
        Public Function EndByPostcodeFiltered_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ByPostcodeFiltered_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPostcodeFiltered_DataSetAsync(Postcode, Building, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses a completion field and event separate from ByPostcodeFilteredAsync, so the two
        ''' kinds of reply never mix.
        ''' </summary>
        Public Overloads Sub ByPostcodeFiltered_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByPostcodeFiltered_DataSetOperationCompleted Is Nothing) Then
                Me.ByPostcodeFiltered_DataSetOperationCompleted = AddressOf Me.OnByPostcodeFiltered_DataSetOperationCompleted
            End If
            Me.InvokeAsync("ByPostcodeFiltered_DataSet", New Object() {Postcode, Building, AccountCode, LicenseKey, MachineId}, Me.ByPostcodeFiltered_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByPostcodeFiltered_DataSetCompleted with the Results array, error, cancellation
        ''' flag and user state unchanged.
        ''' </summary>
        Private Sub OnByPostcodeFiltered_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByPostcodeFiltered_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByPostcodeFiltered_DataSetCompleted(Me, New ByPostcodeFiltered_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The four Integers bound a rectangle of eastings and northings. Nothing here checks that
        ''' each minimum is below its maximum or that the values fall in any range, and Options is
        ''' passed through as an uninterpreted string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByCoordinates", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByCoordinates(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' For example, ByCoordinates(100, 200, 300, 400, o, a, l, m) sends {100, 200, 300,
            ' 400, o, a, l, m}. The Integers are boxed into the Object array and written as XML
            ' integers, and swapping min and max here would go unnoticed by the compiler.
            Dim results() As Object = Me.Invoke("ByCoordinates", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Same eight values in the same order as the blocking call, followed by callback and
        ''' asyncState.
        ''' </summary>
        Public Function BeginByCoordinates(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByCoordinates", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Casts index 0 of the completed reply to InterimResults, the same type returned by the
        ''' postcode and area lookups.
        ''' </summary>
        Public Function EndByCoordinates(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        Public Overloads Sub ByCoordinatesAsync(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByCoordinatesAsync(EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Stores the completion delegate in ByCoordinatesOperationCompleted on first use and
        ''' queues the eight-value request under the given userState.
        ''' </summary>
        Public Overloads Sub ByCoordinatesAsync(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByCoordinatesOperationCompleted Is Nothing) Then
                Me.ByCoordinatesOperationCompleted = AddressOf Me.OnByCoordinatesOperationCompleted
            End If
            Me.InvokeAsync("ByCoordinates", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId}, Me.ByCoordinatesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the outcome as ByCoordinatesCompleted, and discards it when no handler is
        ''' attached when the reply arrives.
        ''' </summary>
        Private Sub OnByCoordinatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByCoordinatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByCoordinatesCompleted(Me, New ByCoordinatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet twin of ByCoordinates with the same eight arguments; here it is available in
        ''' blocking and Begin/End form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByCoordinates_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByCoordinates_DataSet(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same positional array as ByCoordinates; only the operation name string differs, and
            ' it must match this method's name.
            Dim results() As Object = Me.Invoke("ByCoordinates_DataSet", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts ByCoordinates_DataSet without blocking; EndByCoordinates_DataSet must be called
        ''' with the returned IAsyncResult.
        ''' </summary>
        Public Function BeginByCoordinates_DataSet(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByCoordinates_DataSet", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unpacks index 0 of the EndInvoke array as a DataSet, or rethrows the exception the
        ''' request raised.
        ''' </summary>
        Public Function EndByCoordinates_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
    End Class
    
End Namespace
