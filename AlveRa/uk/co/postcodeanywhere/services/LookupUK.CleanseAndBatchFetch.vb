' Client calls to a remote SOAP address service. The operations cleanse single addresses and
' batches of addresses, fetch batches of records by ID, list changes, and return statistics by
' postcode or outcode, several of them offered both as a typed result and as a
' System.Data.DataSet. Every operation has four shapes, and all of them end up in the base
' SoapHttpClientProtocol: a blocking call through Invoke, a Begin/End pair over BeginInvoke and
' EndInvoke, and an event-based XxxAsync pair over InvokeAsync. The event-based pair finishes in a
' private OnXxxOperationCompleted handler, which raises the matching XxxCompleted event. The
' methods share only the instance, its per-operation completion delegates (created on first
' asynchronous use, then reused) and the event subscriber lists. The operation-name string passed
' to each base call must equal the name of the method that carries the SOAP attribute.
Option Strict On
Option Explicit On


Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Event StoredNearestRadial_DataSetCompleted As StoredNearestRadial_DataSetCompletedEventHandler
        
        Public Event ChangesCompleted As ChangesCompletedEventHandler
        
        ''' <summary>
        ''' The action URI and both namespaces must match what the service expects. Literal use with
        ''' Wrapped style sends the five arguments as child elements of one wrapper element named
        ''' after the operation, in declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Changes_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Changes_DataSet(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Invoke looks up the SOAP metadata by this name string, so the string must stay equal
            ' to the method's own name. The argument array must list the parameters in declaration
            ' order because they are matched by position. The call blocks until the response
            ' arrives and throws on a SOAP fault or a transport error.
            Dim results() As Object = Me.Invoke("Changes_DataSet", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId})
            ' The operation's return value is the first element of the results array. A response
            ' with no return value yields Nothing, which CType passes through, while a value of
            ' another type raises InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback may be Nothing, and asyncState
        ''' comes back through the returned IAsyncResult's AsyncState. Unlike the XxxAsync form,
        ''' this path does not post the callback to the caller's synchronization context.
        ''' </summary>
        Public Function BeginChanges_DataSet(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Changes_DataSet", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Needs the IAsyncResult returned by BeginChanges_DataSet on this instance. It waits if
        ''' the request has not finished, rethrows any error from the call, then unwraps the first
        ''' result the same way as the blocking form.
        ''' </summary>
        Public Function EndChanges_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as userState, so the completed event reports
        ''' Nothing and cannot tell this call apart from other calls made without a state.
        ''' </summary>
        Public Overloads Sub Changes_DataSetAsync(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Changes_DataSetAsync(StartDate, EndDate, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub Changes_DataSetAsync(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is created lazily, once per instance, and then reused for
            ' every later call of this operation. It points at the private handler below.
            If (Me.Changes_DataSetOperationCompleted Is Nothing) Then
                Me.Changes_DataSetOperationCompleted = AddressOf Me.OnChanges_DataSetOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so the completion handler
            ' and the event it raises run on that context, such as the UI thread of a forms
            ' application. userState travels with the call to the event and is also what
            ' CancelAsync uses to identify this call.
            Me.InvokeAsync("Changes_DataSet", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId}, Me.Changes_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class builds when the request ends, whether
        ''' it succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnChanges_DataSetOperationCompleted(ByVal arg As Object)
            ' Changes_DataSetCompletedEvent is the backing delegate that Visual Basic creates for
            ' the Changes_DataSetCompleted event. Testing it skips the cast and the allocation
            ' when nobody has subscribed.
            If (Not (Me.Changes_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation are not thrown here but carried in the arguments, so
                ' subscribers must check Error and Cancelled before they use the result.
                RaiseEvent Changes_DataSetCompleted(Me, New Changes_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Nine strings go out as wrapper children in the order shown: the six address parts first,
        ''' then the account code, licence key and machine id that the other operations also take.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Cleanse", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cleanse(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As CleanseResults
            ' No argument is checked before sending; empty or Nothing address parts go to the
            ' service as they are, and the service decides how to treat them.
            Dim results() As Object = Me.Invoke("Cleanse", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId})
            ' In the typed form the response is deserialized into CleanseResults. Its shape must
            ' match the service's schema, or the result will not come back as that type.
            Return CType(results(0),CleanseResults)
        End Function
        
        ''' <summary>
        ''' Takes the same arguments as Cleanse plus the standard callback and state. Each Begin
        ''' call needs exactly one EndCleanse call to collect its result or error.
        ''' </summary>
        Public Function BeginCleanse(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Cleanse", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the request finishes if it is still running. Exceptions raised during the
        ''' call surface here, not in the callback.
        ''' </summary>
        Public Function EndCleanse(ByVal asyncResult As System.IAsyncResult) As CleanseResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CleanseResults)
        End Function
        
        ''' <summary>
        ''' Delegates to the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CleanseAsync(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.CleanseAsync(Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub CleanseAsync(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The CleanseOperationCompleted delegate is shared by all CleanseAsync calls on this
            ' instance. When several calls are outstanding, only their userState values tell them
            ' apart in CleanseCompleted.
            If (Me.CleanseOperationCompleted Is Nothing) Then
                Me.CleanseOperationCompleted = AddressOf Me.OnCleanseOperationCompleted
            End If
            ' Returns immediately. The result arrives only through OnCleanseOperationCompleted and
            ' the CleanseCompleted event, never as a return value.
            Me.InvokeAsync("Cleanse", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId}, Me.CleanseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The cast relies on InvokeAsync always handing this callback an InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnCleanseOperationCompleted(ByVal arg As Object)
            If (Not (Me.CleanseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState unchanged into
                ' CleanseCompletedEventArgs for subscribers.
                RaiseEvent CleanseCompleted(Me, New CleanseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same nine inputs as Cleanse but is bound to its own SOAP action, which
        ''' responds with a serialized DataSet instead of a CleanseResults object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Cleanse_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Cleanse_DataSet(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' This name differs from Cleanse only by its suffix. Passing the other name would use
            ' that operation's metadata and return a type the cast below rejects.
            Dim results() As Object = Me.Invoke("Cleanse_DataSet", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId})
            ' The DataSet's tables and columns come from the service's response; nothing here
            ' checks them, so readers must look tables up by the names the service sends.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginCleanse_DataSet(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Its argument order must match the blocking Cleanse_DataSet call, because the same
            ' SOAP metadata serializes both.
            Return Me.BeginInvoke("Cleanse_DataSet", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pairing this with the result of BeginCleanse would deliver a CleanseResults object,
        ''' which this cast to DataSet cannot convert.
        ''' </summary>
        Public Function EndCleanse_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Cleanse_DataSetAsync(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState, so the event cannot tell this call apart from
            ' other calls made without a state.
            Me.Cleanse_DataSetAsync(Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub Cleanse_DataSetAsync(ByVal Postcode As String, ByVal Street As String, ByVal Organisation As String, ByVal Building As String, ByVal Town As String, ByVal Address As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Created once on first use and kept for later Cleanse_DataSetAsync calls on this
            ' instance.
            If (Me.Cleanse_DataSetOperationCompleted Is Nothing) Then
                Me.Cleanse_DataSetOperationCompleted = AddressOf Me.OnCleanse_DataSetOperationCompleted
            End If
            ' Returns at once; the DataSet reaches callers only through Cleanse_DataSetCompleted,
            ' on the context that was current when this method ran.
            Me.InvokeAsync("Cleanse_DataSet", New Object() {Postcode, Street, Organisation, Building, Town, Address, AccountCode, LicenseKey, MachineId}, Me.Cleanse_DataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnCleanse_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when Cleanse_DataSetCompleted has no handlers.
            If (Not (Me.Cleanse_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An error or a cancellation reaches subscribers inside these arguments and is
                ' never thrown at this point.
                RaiseEvent Cleanse_DataSetCompleted(Me, New Cleanse_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In this batch form the Addresses array is serialized as a list of elements inside the
        ''' wrapper, and the two enum values are sent by member name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchCleanse", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchCleanse(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As AddressResults
            ' The array travels as a single element of the argument array, not spread out. Nothing
            ' sends no list and an empty array sends an empty one; both reach the service
            ' unchanged, since nothing here checks them.
            Dim results() As Object = Me.Invoke("BatchCleanse", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId})
            ' AddressResults is the result type that the batch cleanse and the batch fetch
            ' operations have in common, so one consumer can handle both.
            Return CType(results(0),AddressResults)
        End Function
        
        Public Function BeginBatchCleanse(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The whole batch goes in one request. Large arrays make one large message, not many
            ' small ones.
            Return Me.BeginInvoke("BatchCleanse", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndBatchCleanse(ByVal asyncResult As System.IAsyncResult) As AddressResults
            ' Rethrows any fault from the batch call; a failure returns no partial AddressResults
            ' here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),AddressResults)
        End Function
        
        Public Overloads Sub BatchCleanseAsync(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Convenience overload with Nothing as userState.
            Me.BatchCleanseAsync(Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub BatchCleanseAsync(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily creates the BatchCleanse completion delegate, which is reused after that.
            If (Me.BatchCleanseOperationCompleted Is Nothing) Then
                Me.BatchCleanseOperationCompleted = AddressOf Me.OnBatchCleanseOperationCompleted
            End If
            ' A distinct userState per batch lets the completed event be matched back to the list
            ' that was submitted.
            Me.InvokeAsync("BatchCleanse", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.BatchCleanseOperationCompleted, userState)
        End Sub
        
        Private Sub OnBatchCleanseOperationCompleted(ByVal arg As Object)
            ' BatchCleanseCompletedEvent is the event's backing delegate; Nothing means no
            ' subscribers.
            If (Not (Me.BatchCleanseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw results and status into BatchCleanseCompletedEventArgs for
                ' BatchCleanseCompleted handlers.
                RaiseEvent BatchCleanseCompleted(Me, New BatchCleanseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet form of the batch cleanse, with the same arguments in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchCleanse_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchCleanse_DataSet(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The operation name must match this method for Invoke to find the right response
            ' shape.
            Dim results() As Object = Me.Invoke("BatchCleanse_DataSet", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId})
            ' A successful batch returns its rows in a DataSet; the table layout is set by the
            ' service.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginBatchCleanse_DataSet(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form of the DataSet batch cleanse; keep the argument order identical to the
            ' blocking call.
            Return Me.BeginInvoke("BatchCleanse_DataSet", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndBatchCleanse_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Waits if needed and rethrows any failure from BatchCleanse_DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub BatchCleanse_DataSetAsync(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.BatchCleanse_DataSetAsync(Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub BatchCleanse_DataSetAsync(ByVal Addresses() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' One delegate per instance, created on first use.
            If (Me.BatchCleanse_DataSetOperationCompleted Is Nothing) Then
                Me.BatchCleanse_DataSetOperationCompleted = AddressOf Me.OnBatchCleanse_DataSetOperationCompleted
            End If
            ' The completed event is raised on the synchronization context captured here.
            Me.InvokeAsync("BatchCleanse_DataSet", New Object() {Addresses, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.BatchCleanse_DataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnBatchCleanse_DataSetOperationCompleted(ByVal arg As Object)
            ' Avoids the cast and the allocation when nothing handles
            ' BatchCleanse_DataSetCompleted.
            If (Not (Me.BatchCleanse_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers must check Error and Cancelled before they read the DataSet.
                RaiseEvent BatchCleanse_DataSetCompleted(Me, New BatchCleanse_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends identifiers instead of address text. IDs is serialized as a list, the same way
        ''' Addresses is in the batch cleanse calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchFetch", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchFetch(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As AddressResults
            ' IDs is passed as a single array element, so its position in the argument array has
            ' to stay first.
            Dim results() As Object = Me.Invoke("BatchFetch", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId})
            ' Returns the same AddressResults type as BatchCleanse, so fetched and cleansed
            ' batches can go through one processing path.
            Return CType(results(0),AddressResults)
        End Function
        
        Public Function BeginBatchFetch(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking BatchFetch; pair it with EndBatchFetch.
            Return Me.BeginInvoke("BatchFetch", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndBatchFetch(ByVal asyncResult As System.IAsyncResult) As AddressResults
            ' The IAsyncResult must come from BeginBatchFetch on this instance.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unwraps the first result as AddressResults, the same way the blocking form does.
            Return CType(results(0),AddressResults)
        End Function
        
        Public Overloads Sub BatchFetchAsync(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.BatchFetchAsync(IDs, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub BatchFetchAsync(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazy, reused completion delegate for BatchFetch.
            If (Me.BatchFetchOperationCompleted Is Nothing) Then
                Me.BatchFetchOperationCompleted = AddressOf Me.OnBatchFetchOperationCompleted
            End If
            ' Returns at once; the result comes back through BatchFetchCompleted.
            Me.InvokeAsync("BatchFetch", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.BatchFetchOperationCompleted, userState)
        End Sub
        
        Private Sub OnBatchFetchOperationCompleted(ByVal arg As Object)
            ' BatchFetchCompletedEvent is Nothing when no handler is attached, and then the event
            ' is skipped.
            If (Not (Me.BatchFetchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes all four completion values through unchanged.
                RaiseEvent BatchFetchCompleted(Me, New BatchFetchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet form of BatchFetch, with identical inputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchFetch_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchFetch_DataSet(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Blocks until the service answers; transport errors and faults are thrown from here.
            Dim results() As Object = Me.Invoke("BatchFetch_DataSet", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId})
            ' The service's DataSet comes back as is; nothing here checks which tables it holds.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginBatchFetch_DataSet(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form of the DataSet fetch.
            Return Me.BeginInvoke("BatchFetch_DataSet", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndBatchFetch_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Rethrows any error raised during the BatchFetch_DataSet request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub BatchFetch_DataSetAsync(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.BatchFetch_DataSetAsync(IDs, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub BatchFetch_DataSetAsync(ByVal IDs() As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Created once on first use for this instance.
            If (Me.BatchFetch_DataSetOperationCompleted Is Nothing) Then
                Me.BatchFetch_DataSetOperationCompleted = AddressOf Me.OnBatchFetch_DataSetOperationCompleted
            End If
            ' userState identifies this call in BatchFetch_DataSetCompleted and in CancelAsync.
            Me.InvokeAsync("BatchFetch_DataSet", New Object() {IDs, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.BatchFetch_DataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnBatchFetch_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips the work when BatchFetch_DataSetCompleted has no handlers.
            If (Not (Me.BatchFetch_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel inside the arguments, never as exceptions.
                RaiseEvent BatchFetch_DataSetCompleted(Me, New BatchFetch_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only a postcode and the three account fields; Wrapped style still nests them
        ''' inside an element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByPostcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByPostcode(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As StatisticsResults
            ' The argument order is postcode first, then the account fields, matching the
            ' parameter list.
            Dim results() As Object = Me.Invoke("StatisticsByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId})
            ' StatisticsResults is shared with StatisticsByOutcode, so both lookups can feed the
            ' same consumer.
            Return CType(results(0),StatisticsResults)
        End Function
        
        Public Function BeginStatisticsByPostcode(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking statistics request; collect it with EndStatisticsByPostcode.
            Return Me.BeginInvoke("StatisticsByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndStatisticsByPostcode(ByVal asyncResult As System.IAsyncResult) As StatisticsResults
            ' Waits if needed and rethrows any failure from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),StatisticsResults)
        End Function
        
        Public Overloads Sub StatisticsByPostcodeAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.StatisticsByPostcodeAsync(Postcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub StatisticsByPostcodeAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The delegate is built on the first call and reused.
            If (Me.StatisticsByPostcodeOperationCompleted Is Nothing) Then
                Me.StatisticsByPostcodeOperationCompleted = AddressOf Me.OnStatisticsByPostcodeOperationCompleted
            End If
            ' The event fires on the context captured at this call.
            Me.InvokeAsync("StatisticsByPostcode", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, Me.StatisticsByPostcodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnStatisticsByPostcodeOperationCompleted(ByVal arg As Object)
            ' Nothing in the backing delegate means no subscribers, so nothing is raised.
            If (Not (Me.StatisticsByPostcodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers should read Error and Cancelled before the result.
                RaiseEvent StatisticsByPostcodeCompleted(Me, New StatisticsByPostcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet form of the postcode statistics, with the same four inputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByPostcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByPostcode_DataSet(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The name string must match this method so that Invoke uses the DataSet response
            ' shape.
            Dim results() As Object = Me.Invoke("StatisticsByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId})
            ' The table layout comes from the service.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginStatisticsByPostcode_DataSet(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form; pair it with EndStatisticsByPostcode_DataSet.
            Return Me.BeginInvoke("StatisticsByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndStatisticsByPostcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Rethrows any error from the request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub StatisticsByPostcode_DataSetAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.StatisticsByPostcode_DataSetAsync(Postcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub StatisticsByPostcode_DataSetAsync(ByVal Postcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazy, per-instance delegate.
            If (Me.StatisticsByPostcode_DataSetOperationCompleted Is Nothing) Then
                Me.StatisticsByPostcode_DataSetOperationCompleted = AddressOf Me.OnStatisticsByPostcode_DataSetOperationCompleted
            End If
            ' Returns at once; the DataSet arrives through StatisticsByPostcode_DataSetCompleted.
            Me.InvokeAsync("StatisticsByPostcode_DataSet", New Object() {Postcode, AccountCode, LicenseKey, MachineId}, Me.StatisticsByPostcode_DataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnStatisticsByPostcode_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips building the arguments when there are no handlers.
            If (Not (Me.StatisticsByPostcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion values pass through unchanged.
                RaiseEvent StatisticsByPostcode_DataSetCompleted(Me, New StatisticsByPostcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an outcode instead of a full postcode. Apart from that first element's name and
        ''' the action URI, the call has the same shape as StatisticsByPostcode.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByOutcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByOutcode(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As StatisticsResults
            ' Outcode must stay first in the argument array to line up with the serialized
            ' parameters.
            Dim results() As Object = Me.Invoke("StatisticsByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId})
            ' Returns the same StatisticsResults type as the postcode lookup.
            Return CType(results(0),StatisticsResults)
        End Function
        
        Public Function BeginStatisticsByOutcode(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking outcode lookup; pair it with EndStatisticsByOutcode.
            Return Me.BeginInvoke("StatisticsByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndStatisticsByOutcode(ByVal asyncResult As System.IAsyncResult) As StatisticsResults
            ' The IAsyncResult must come from BeginStatisticsByOutcode on this instance.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),StatisticsResults)
        End Function
        
        Public Overloads Sub StatisticsByOutcodeAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with Nothing as userState.
            Me.StatisticsByOutcodeAsync(Outcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub StatisticsByOutcodeAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Created once per instance and reused by later StatisticsByOutcodeAsync calls.
            If (Me.StatisticsByOutcodeOperationCompleted Is Nothing) Then
                Me.StatisticsByOutcodeOperationCompleted = AddressOf Me.OnStatisticsByOutcodeOperationCompleted
            End If
            ' The completion is delivered on the synchronization context captured here.
            Me.InvokeAsync("StatisticsByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, Me.StatisticsByOutcodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnStatisticsByOutcodeOperationCompleted(ByVal arg As Object)
            ' Nothing here means no handler is attached, so no event arguments are built.
            If (Not (Me.StatisticsByOutcodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are wrapped unchanged for
                ' StatisticsByOutcodeCompleted handlers.
                RaiseEvent StatisticsByOutcodeCompleted(Me, New StatisticsByOutcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
