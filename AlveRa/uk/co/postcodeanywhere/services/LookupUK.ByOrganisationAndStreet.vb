' Client calls to a remote SOAP lookup service. Each operation is sent by name through the base
' SoapHttpClientProtocol, which serialises the argument array into a wrapped, literal request and
' hands back the response values as an object array; the first element is cast to the declared
' result type. Most operations come in four shapes that share one name string: a blocking call, a
' Begin/End pair, and an event-based Async pair. In the Async pair, completion flows from
' InvokeAsync through a per-operation callback field, created on first use, into a handler that
' raises the matching Completed event. Every call sends AccountCode, LicenseKey and MachineId
' right after the search terms.
Option Strict On
Option Explicit On


Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub ByCoordinates_DataSetAsync(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Passes Nothing as userState, so a caller who starts several coordinate searches at
            ' once cannot use UserState in the ByCoordinates_DataSetCompleted arguments to tell
            ' their results apart.
            Me.ByCoordinates_DataSetAsync(EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByCoordinates_DataSetAsync(ByVal EastingMin As Integer, ByVal EastingMax As Integer, ByVal NorthingMin As Integer, ByVal NorthingMax As Integer, ByVal Options As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The callback delegate is built only on the first asynchronous call and then kept in
            ' this field, so later calls on the same instance reuse it. It has to be assigned
            ' before InvokeAsync runs, because InvokeAsync is what routes the finished request
            ' back to it.
            If (Me.ByCoordinates_DataSetOperationCompleted Is Nothing) Then
                ' AddressOf binds the handler to this instance, so completions are always reported
                ' through this proxy's own event.
                Me.ByCoordinates_DataSetOperationCompleted = AddressOf Me.OnByCoordinates_DataSetOperationCompleted
            End If
            ' The name string must match a method on this class exactly, including case, because
            ' the base protocol looks up that method's SoapDocumentMethodAttribute to build the
            ' request. The eight values go in the same order as that method's parameters,
            ' EastingMin at index 0 through MachineId at index 7, because they are serialised by
            ' position.
            Me.InvokeAsync("ByCoordinates_DataSet", New Object() {EastingMin, EastingMax, NorthingMin, NorthingMax, Options, AccountCode, LicenseKey, MachineId}, Me.ByCoordinates_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once when an asynchronous ByCoordinates_DataSet request finishes, whether it
        ''' succeeded, failed or was cancelled. arg is typed Object to fit the SendOrPostCallback
        ''' shape that InvokeAsync expects.
        ''' </summary>
        Private Sub OnByCoordinates_DataSetOperationCompleted(ByVal arg As Object)
            ' ByCoordinates_DataSetCompletedEvent is the hidden backing field Visual Basic creates
            ' for the ByCoordinates_DataSetCompleted event. Testing it first skips the cast and
            ' the event-argument allocation when nobody has subscribed; a result that arrives with
            ' no subscriber is simply dropped.
            If (Not (Me.ByCoordinates_DataSetCompletedEvent) Is Nothing) Then
                ' The cast throws InvalidCastException for anything other than
                ' InvokeCompletedEventArgs, so this handler is meant to be reached only through
                ' InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged, so a failed
                ' call still raises the event with Error set instead of throwing here. Subscribers
                ' need to check Error and Cancelled before they use the result.
                RaiseEvent ByCoordinates_DataSetCompleted(Me, New ByCoordinates_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByOutcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByOutcode(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Invoke blocks the calling thread until the response arrives. A SOAP fault returned
            ' by the service surfaces here as a SoapException, not as a return value.
            Dim results() As Object = Me.Invoke("ByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId})
            ' With the wrapped parameter style the operation's return value is element 0 of the
            ' response array. A Nothing in that slot passes through CType as Nothing, so callers
            ' must allow for a Nothing InterimResults.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByOutcode(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request as ByOutcode without blocking. callback runs when the
            ' request finishes, asyncState comes back on the returned IAsyncResult, and the result
            ' is read by passing that IAsyncResult to EndByOutcode.
            Return Me.BeginInvoke("ByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByOutcode(ByVal asyncResult As System.IAsyncResult) As InterimResults
            ' EndInvoke waits if the request is still running and rethrows here any failure from
            ' the call, so errors from BeginByOutcode appear only once End is called.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unpacking as the blocking call: element 0 holds the return value.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByOutcodeAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Convenience overload: the only change is a Nothing userState, which then appears as
            ' UserState in ByOutcodeCompleted.
            Me.ByOutcodeAsync(Outcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByOutcodeAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Wires OnByOutcodeOperationCompleted once per instance. Without it, InvokeAsync would
            ' get a Nothing callback and ByOutcodeCompleted could not be raised.
            If (Me.ByOutcodeOperationCompleted Is Nothing) Then
                Me.ByOutcodeOperationCompleted = AddressOf Me.OnByOutcodeOperationCompleted
            End If
            ' The name and the four-element array mirror the blocking ByOutcode call exactly:
            ' Outcode at index 0, then the three account values.
            Me.InvokeAsync("ByOutcode", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, Me.ByOutcodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ByOutcodeAsync. It is separate from the Begin/End pair, which
        ''' reports through its AsyncCallback instead.
        ''' </summary>
        Private Sub OnByOutcodeOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached to ByOutcodeCompleted.
            If (Not (Me.ByOutcodeCompletedEvent) Is Nothing) Then
                ' arg comes from the base protocol and carries the raw results array along with
                ' error, cancellation and state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState returns whatever was passed to the five-argument ByOutcodeAsync, or
                ' Nothing when the four-argument overload was used.
                RaiseEvent ByOutcodeCompleted(Me, New ByOutcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByOutcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByOutcode_DataSet(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same request shape as ByOutcode, but bound to the ByOutcode_DataSet operation, whose
            ' response is read as a System.Data.DataSet instead of InterimResults.
            Dim results() As Object = Me.Invoke("ByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId})
            ' Element 0 is cast straight to DataSet, so a missing result reaches the caller as
            ' Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginByOutcode_DataSet(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState is never sent to the service; it only travels with the IAsyncResult for
            ' the caller's own use.
            Return Me.BeginInvoke("ByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByOutcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Expects the IAsyncResult returned by BeginByOutcode_DataSet. It blocks until that
            ' request ends and rethrows any fault it raised.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Element 0 of the response array, cast to DataSet as in the blocking call.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByOutcode_DataSetAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState; ByOutcode_DataSetCompleted then reports Nothing
            ' in UserState.
            Me.ByOutcode_DataSetAsync(Outcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByOutcode_DataSetAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Each operation keeps its own callback field, so DataSet completions go to their own
            ' event even when a ByOutcode request on the same instance is in flight.
            If (Me.ByOutcode_DataSetOperationCompleted Is Nothing) Then
                ' Created once and reused by every later ByOutcode_DataSetAsync call on this
                ' instance.
                Me.ByOutcode_DataSetOperationCompleted = AddressOf Me.OnByOutcode_DataSetOperationCompleted
            End If
            ' "ByOutcode_DataSet" has a capital S in DataSet, unlike the ByStreet_Dataset
            ' operations further down. Each name string has to follow its own method's spelling
            ' exactly.
            Me.InvokeAsync("ByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, Me.ByOutcode_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByOutcode_DataSetCompleted when the asynchronous request ends, in the same way
        ''' the ByOutcode handler does.
        ''' </summary>
        Private Sub OnByOutcode_DataSetOperationCompleted(ByVal arg As Object)
            ' With no subscriber the DataSet result is discarded.
            If (Not (Me.ByOutcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are forwarded unchanged into
                ' ByOutcode_DataSetCompletedEventArgs.
                RaiseEvent ByOutcode_DataSetCompleted(Me, New ByOutcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByOrganisation", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByOrganisation(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Six values go in declaration order: Organisation and Town as search text, Fuzzy
            ' boxed as a Boolean at index 2, then the three account values at indexes 3 to 5.
            Dim results() As Object = Me.Invoke("ByOrganisation", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId})
            ' Element 0 of the wrapped response, cast to InterimResults; Nothing passes through as
            ' Nothing.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByOrganisation(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must stay identical to the blocking ByOrganisation call so the
            ' request is built from the same SoapDocumentMethodAttribute.
            Return Me.BeginInvoke("ByOrganisation", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByOrganisation(ByVal asyncResult As System.IAsyncResult) As InterimResults
            ' Blocks until the ByOrganisation request completes if it has not yet, then rethrows
            ' any fault it raised.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unpacked exactly as in ByOrganisation.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByOrganisationAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Organisation, Town and Fuzzy pass through unchanged; only userState is filled in as
            ' Nothing.
            Me.ByOrganisationAsync(Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByOrganisationAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily creates the ByOrganisation completion delegate, shared by every later
            ' ByOrganisationAsync call on this instance.
            If (Me.ByOrganisationOperationCompleted Is Nothing) Then
                Me.ByOrganisationOperationCompleted = AddressOf Me.OnByOrganisationOperationCompleted
            End If
            ' The base protocol takes the action "PostcodeAnywhere2/ByOrganisation" and the
            ' PostcodeAnywhere2 namespaces from the attribute on ByOrganisation, so a change to
            ' that attribute also changes this asynchronous request.
            Me.InvokeAsync("ByOrganisation", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, Me.ByOrganisationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per ByOrganisationAsync request, including failed and cancelled ones.
        ''' </summary>
        Private Sub OnByOrganisationOperationCompleted(ByVal arg As Object)
            ' Tests the hidden backing field of ByOrganisationCompleted, so no arguments are built
            ' when nobody is listening.
            If (Not (Me.ByOrganisationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed request still raises ByOrganisationCompleted, with Error set and the
                ' results left as InvokeAsync delivered them.
                RaiseEvent ByOrganisationCompleted(Me, New ByOrganisationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByOrganisation_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByOrganisation_DataSet(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Takes the same parameters as ByOrganisation; only the operation name and the DataSet
            ' result type differ, so a caller can switch between them without changing arguments.
            Dim results() As Object = Me.Invoke("ByOrganisation_DataSet", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId})
            ' Element 0 of the response, cast to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginByOrganisation_DataSet(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts ByOrganisation_DataSet without blocking; the result is read through
            ' EndByOrganisation_DataSet.
            Return Me.BeginInvoke("ByOrganisation_DataSet", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByOrganisation_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Waits for the request begun by BeginByOrganisation_DataSet and rethrows any failure
            ' it hit.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByOrganisation_DataSetAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState.
            Me.ByOrganisation_DataSetAsync(Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByOrganisation_DataSetAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Separate from the ByOrganisation field, so ByOrganisationCompleted and
            ' ByOrganisation_DataSetCompleted never receive each other's results.
            If (Me.ByOrganisation_DataSetOperationCompleted Is Nothing) Then
                Me.ByOrganisation_DataSetOperationCompleted = AddressOf Me.OnByOrganisation_DataSetOperationCompleted
            End If
            ' Six values in the same order as ByOrganisation_DataSet's parameters, with Fuzzy at
            ' index 2.
            Me.InvokeAsync("ByOrganisation_DataSet", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, Me.ByOrganisation_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for ByOrganisation_DataSetAsync.
        ''' </summary>
        Private Sub OnByOrganisation_DataSetOperationCompleted(ByVal arg As Object)
            ' No subscriber means the result is dropped without building event arguments.
            If (Not (Me.ByOrganisation_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are wrapped unchanged in
                ' ByOrganisation_DataSetCompletedEventArgs.
                RaiseEvent ByOrganisation_DataSetCompleted(Me, New ByOrganisation_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByOrganisation_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByOrganisation_Combined(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' Eight values: the six ByOrganisation sends, then Language at index 6 and ContentType
            ' at index 7. Reordering the parameters without reordering this array would put values
            ' in the wrong request elements.
            Dim results() As Object = Me.Invoke("ByOrganisation_Combined", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType})
            ' The wrapped response's element 0 is cast to CombinedResults.
            Return CType(results(0),CombinedResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByOrganisation_Combined(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' callback and asyncState sit outside the eight-element array, so they never reach the
            ' service.
            Return Me.BeginInvoke("ByOrganisation_Combined", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByOrganisation_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            ' Rethrows any failure from BeginByOrganisation_Combined, then casts element 0 to
            ' CombinedResults.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CombinedResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByOrganisation_CombinedAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            ' The eight-argument overload only adds a Nothing userState.
            Me.ByOrganisation_CombinedAsync(Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByOrganisation_CombinedAsync(ByVal Organisation As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            ' Creates the ByOrganisation_Combined callback on first use; later calls reuse it.
            If (Me.ByOrganisation_CombinedOperationCompleted Is Nothing) Then
                Me.ByOrganisation_CombinedOperationCompleted = AddressOf Me.OnByOrganisation_CombinedOperationCompleted
            End If
            ' The array must keep the order of ByOrganisation_Combined's parameters, with Language
            ' and ContentType last.
            Me.InvokeAsync("ByOrganisation_Combined", New Object() {Organisation, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByOrganisation_CombinedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByOrganisation_CombinedCompleted when an asynchronous combined search ends.
        ''' </summary>
        Private Sub OnByOrganisation_CombinedOperationCompleted(ByVal arg As Object)
            ' Skipped entirely when no handler is attached.
            If (Not (Me.ByOrganisation_CombinedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed along with the results, so subscribers decide how
                ' to treat a failed combined search.
                RaiseEvent ByOrganisation_CombinedCompleted(Me, New ByOrganisation_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreet(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' ByStreet uses ByOrganisation's argument layout, with Street instead of Organisation
            ' at index 0 and Fuzzy at index 2.
            Dim results() As Object = Me.Invoke("ByStreet", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId})
            ' Element 0 cast to InterimResults; a Nothing result passes through.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByStreet(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of ByStreet; pair it with EndByStreet.
            Return Me.BeginInvoke("ByStreet", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByStreet(ByVal asyncResult As System.IAsyncResult) As InterimResults
            ' Blocks if BeginByStreet's request is still running and rethrows any fault from it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByStreetAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState.
            Me.ByStreetAsync(Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByStreetAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Builds the ByStreet completion delegate once per instance.
            If (Me.ByStreetOperationCompleted Is Nothing) Then
                Me.ByStreetOperationCompleted = AddressOf Me.OnByStreetOperationCompleted
            End If
            ' Same name and six values as the blocking ByStreet call.
            Me.InvokeAsync("ByStreet", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, Me.ByStreetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for ByStreetAsync.
        ''' </summary>
        Private Sub OnByStreetOperationCompleted(ByVal arg As Object)
            ' Checks the hidden backing field of ByStreetCompleted before any work.
            If (Not (Me.ByStreetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards Results, Error, Cancelled and UserState unchanged.
                RaiseEvent ByStreetCompleted(Me, New ByStreetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreet_Dataset", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreet_Dataset(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' "ByStreet_Dataset" is spelled with a lower-case s to match this method's name, so
            ' renaming either one alone breaks the lookup in Invoke.
            Dim results() As Object = Me.Invoke("ByStreet_Dataset", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId})
            ' Element 0 cast to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginByStreet_Dataset(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same six values as ByStreet_Dataset; asyncState stays on the client.
            Return Me.BeginInvoke("ByStreet_Dataset", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByStreet_Dataset(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Waits for the request from BeginByStreet_Dataset and rethrows its failure, if any.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByStreet_DatasetAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState.
            Me.ByStreet_DatasetAsync(Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByStreet_DatasetAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Per-operation callback, created on the first ByStreet_DatasetAsync call.
            If (Me.ByStreet_DatasetOperationCompleted Is Nothing) Then
                Me.ByStreet_DatasetOperationCompleted = AddressOf Me.OnByStreet_DatasetOperationCompleted
            End If
            ' The name string keeps the lower-case s used by the blocking method.
            Me.InvokeAsync("ByStreet_Dataset", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId}, Me.ByStreet_DatasetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByStreet_DatasetCompleted when the asynchronous request ends.
        ''' </summary>
        Private Sub OnByStreet_DatasetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByStreet_DatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed request arrives with Error set, not as an exception.
                RaiseEvent ByStreet_DatasetCompleted(Me, New ByStreet_DatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreetFiltered", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreetFiltered(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' ByStreetFiltered sends a Building string at index 2 where ByStreet sends the Fuzzy
            ' Boolean, so all six values here are strings.
            Dim results() As Object = Me.Invoke("ByStreetFiltered", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId})
            ' Element 0 cast to InterimResults.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByStreetFiltered(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keeps the same six-value order as ByStreetFiltered: Street, Town, Building, then the
            ' account values.
            Return Me.BeginInvoke("ByStreetFiltered", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByStreetFiltered(ByVal asyncResult As System.IAsyncResult) As InterimResults
            ' Rethrows any fault from BeginByStreetFiltered before unpacking element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByStreetFilteredAsync(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState.
            Me.ByStreetFilteredAsync(Street, Town, Building, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByStreetFilteredAsync(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Created on first use and reused by every later ByStreetFilteredAsync call on this
            ' instance.
            If (Me.ByStreetFilteredOperationCompleted Is Nothing) Then
                Me.ByStreetFilteredOperationCompleted = AddressOf Me.OnByStreetFilteredOperationCompleted
            End If
            ' The name and array match the blocking ByStreetFiltered call.
            Me.InvokeAsync("ByStreetFiltered", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId}, Me.ByStreetFilteredOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for ByStreetFilteredAsync.
        ''' </summary>
        Private Sub OnByStreetFilteredOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByStreetFilteredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion values are forwarded unchanged into
                ' ByStreetFilteredCompletedEventArgs.
                RaiseEvent ByStreetFilteredCompleted(Me, New ByStreetFilteredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreetFiltered_Dataset", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreetFiltered_Dataset(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The lower-case s in "ByStreetFiltered_Dataset" follows this method's own name.
            Dim results() As Object = Me.Invoke("ByStreetFiltered_Dataset", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId})
            ' Element 0 cast to DataSet; Nothing passes through.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginByStreetFiltered_Dataset(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same six string values as the blocking call.
            Return Me.BeginInvoke("ByStreetFiltered_Dataset", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByStreetFiltered_Dataset(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Waits on BeginByStreetFiltered_Dataset's request and rethrows its failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByStreetFiltered_DatasetAsync(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards with a Nothing userState.
            Me.ByStreetFiltered_DatasetAsync(Street, Town, Building, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByStreetFiltered_DatasetAsync(ByVal Street As String, ByVal Town As String, ByVal Building As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Kept separate from the ByStreetFiltered callback, so the two result types never mix.
            If (Me.ByStreetFiltered_DatasetOperationCompleted Is Nothing) Then
                Me.ByStreetFiltered_DatasetOperationCompleted = AddressOf Me.OnByStreetFiltered_DatasetOperationCompleted
            End If
            ' Array order Street, Town, Building, AccountCode, LicenseKey, MachineId, as in the
            ' method's parameters.
            Me.InvokeAsync("ByStreetFiltered_Dataset", New Object() {Street, Town, Building, AccountCode, LicenseKey, MachineId}, Me.ByStreetFiltered_DatasetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ByStreetFiltered_DatasetCompleted once per asynchronous request.
        ''' </summary>
        Private Sub OnByStreetFiltered_DatasetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByStreetFiltered_DatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get Error and Cancelled together with the DataSet results.
                RaiseEvent ByStreetFiltered_DatasetCompleted(Me, New ByStreetFiltered_DatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreet_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreet_Combined(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' Same eight-value layout as ByOrganisation_Combined, with Street at index 0 and
            ' Language and ContentType at indexes 6 and 7.
            Dim results() As Object = Me.Invoke("ByStreet_Combined", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType})
            ' Element 0 cast to CombinedResults.
            Return CType(results(0),CombinedResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByStreet_Combined(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' callback and asyncState are appended after the array and are not sent to the
            ' service.
            Return Me.BeginInvoke("ByStreet_Combined", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByStreet_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            ' Rethrows any fault from BeginByStreet_Combined before casting element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CombinedResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByStreet_CombinedAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            ' The eight-argument overload only adds a Nothing userState.
            Me.ByStreet_CombinedAsync(Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ByStreet_CombinedAsync(ByVal Street As String, ByVal Town As String, ByVal Fuzzy As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            ' Builds the ByStreet_Combined callback on the first asynchronous call.
            If (Me.ByStreet_CombinedOperationCompleted Is Nothing) Then
                Me.ByStreet_CombinedOperationCompleted = AddressOf Me.OnByStreet_CombinedOperationCompleted
            End If
            ' The eight values must stay in the order of ByStreet_Combined's parameters.
            Me.InvokeAsync("ByStreet_Combined", New Object() {Street, Town, Fuzzy, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByStreet_CombinedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for ByStreet_CombinedAsync.
        ''' </summary>
        Private Sub OnByStreet_CombinedOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached to ByStreet_CombinedCompleted.
            If (Not (Me.ByStreet_CombinedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are forwarded unchanged.
                RaiseEvent ByStreet_CombinedCompleted(Me, New ByStreet_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByBuilding", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByBuilding(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' JustBuildings is sent as a Boolean at index 2, after Building and Town and before
            ' the three account values.
            Dim results() As Object = Me.Invoke("ByBuilding", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId})
            ' Element 0 of the response cast to InterimResults.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Function BeginByBuilding(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of ByBuilding, with the same six values in the same order.
            Return Me.BeginInvoke("ByBuilding", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndByBuilding(ByVal asyncResult As System.IAsyncResult) As InterimResults
            ' Waits for BeginByBuilding's request, then rethrows any fault it raised.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unpacked exactly as in the blocking ByBuilding.
            Return CType(results(0),InterimResults)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ByBuildingAsync(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            ' Forwards to the seven-argument ByBuildingAsync overload with Nothing as userState,
            ' so its completion event reports no caller token.
            Me.ByBuildingAsync(Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
    End Class
    
End Namespace
