' Client-side SOAP proxy methods for looking up by building, street key, locality key, location
' text and location id against a remote web service. Most operations come in several forms: a
' blocking call through Invoke that returns the first element of the reply, a Begin/End pair over
' BeginInvoke and EndInvoke, and Async overloads that call InvokeAsync and report through a typed
' completed event. Each Async overload creates its completion delegate on first use and stores it
' in a field for that operation. The matching On...OperationCompleted handler wraps the base
' class's InvokeCompletedEventArgs in operation-specific event arguments. Every request carries
' AccountCode, LicenseKey and MachineId, and each positional Object array must follow the declared
' parameter order of the method its string names.
Option Strict On
Option Explicit On


Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts a ByBuilding request without blocking the caller. The outcome arrives later
        ''' through the ByBuildingCompleted event, and userState comes back unchanged in that
        ''' event's arguments, so a caller can tell several pending requests apart.
        ''' </summary>
        Public Overloads Sub ByBuildingAsync(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is built once and then reused by every later request. If two
            ' first calls race, each one simply stores an equal delegate.
            If (Me.ByBuildingOperationCompleted Is Nothing) Then
                Me.ByBuildingOperationCompleted = AddressOf Me.OnByBuildingOperationCompleted
            End If
            ' The array is positional (Building, Town, JustBuildings, then the three account
            ' arguments), so it must match the parameter order of the method named "ByBuilding".
            ' The callback is posted to the synchronization context that was current when this
            ' call was made.
            Me.InvokeAsync("ByBuilding", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId}, Me.ByBuildingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion object from InvokeAsync and re-raises it as the typed
        ''' ByBuildingCompleted event for this proxy instance.
        ''' </summary>
        Private Sub OnByBuildingOperationCompleted(ByVal arg As Object)
            ' ByBuildingCompletedEvent is the backing delegate that Visual Basic creates for the
            ' event. When it is Nothing, no handler is attached, and the result, any Error and the
            ' Cancelled flag are dropped without being raised or thrown.
            If (Not (Me.ByBuildingCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs. Any other object
                ' would make this CType throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through untouched. Checking
                ' Error and reading the typed result is left to whoever handles the event.
                RaiseEvent ByBuildingCompleted(Me, New ByBuildingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends this operation's SOAPAction in document/literal wrapped style. The arguments
        ''' therefore become child elements of a wrapper element named after the operation, in the
        ''' request namespace given here, and the reply is read from the matching response wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByBuilding_Dataset", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByBuilding_Dataset(ByVal Building As String, ByVal JustBuildings As Boolean, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Unlike ByBuilding and ByBuilding_Combined, this operation takes JustBuildings before
            ' Town. For example, Building "10", JustBuildings True and Town "X" give the array
            ' {"10", True, "X", AccountCode, LicenseKey, MachineId}, so do not reorder it to match
            ' the sibling calls. A SOAP fault from the service surfaces here as an exception.
            Dim results() As Object = Me.Invoke("ByBuilding_Dataset", New Object() {Building, JustBuildings, Town, AccountCode, LicenseKey, MachineId})
            ' Invoke returns the method's return value at index 0, followed by any ByRef values;
            ' this method has none. A Nothing reply comes back as Nothing, while a value of
            ' another type makes CType throw InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The Begin half of the callback pattern. It returns at once with an IAsyncResult that
        ''' must later be passed to EndByBuilding_Dataset; callback and asyncState go to BeginInvoke
        ''' unchanged.
        ''' </summary>
        Public Function BeginByBuilding_Dataset(ByVal Building As String, ByVal JustBuildings As Boolean, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByBuilding_Dataset", New Object() {Building, JustBuildings, Town, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits if the request is still running, then unwraps the reply the same way as the
        ''' synchronous call. A fault or transport error from the request is thrown here, not from
        ''' the Begin call.
        ''' </summary>
        Public Function EndByBuilding_Dataset(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' asyncResult should come from BeginByBuilding_Dataset. EndInvoke reads whichever
            ' reply that result belongs to, so a result from a different Begin method yields that
            ' operation's payload.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. Handlers of
        ''' ByBuilding_DatasetCompleted therefore cannot tell two such pending requests apart by
        ''' their state.
        ''' </summary>
        Public Overloads Sub ByBuilding_DatasetAsync(ByVal Building As String, ByVal JustBuildings As Boolean, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByBuilding_DatasetAsync(Building, JustBuildings, Town, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of ByBuilding_Dataset; the DataSet is delivered through
        ''' ByBuilding_DatasetCompleted rather than returned.
        ''' </summary>
        Public Overloads Sub ByBuilding_DatasetAsync(ByVal Building As String, ByVal JustBuildings As Boolean, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Uses the same lazy creation as ByBuildingAsync, but keeps a separate field for this
            ' operation. That way each operation's completion goes to its own handler and its own
            ' event.
            If (Me.ByBuilding_DatasetOperationCompleted Is Nothing) Then
                Me.ByBuilding_DatasetOperationCompleted = AddressOf Me.OnByBuilding_DatasetOperationCompleted
            End If
            ' Follows the JustBuildings-before-Town order of ByBuilding_Dataset, not the order
            ' used by ByBuildingAsync.
            Me.InvokeAsync("ByBuilding_Dataset", New Object() {Building, JustBuildings, Town, AccountCode, LicenseKey, MachineId}, Me.ByBuilding_DatasetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the generic completion into ByBuilding_DatasetCompletedEventArgs; its Results
        ''' array holds the DataSet at index 0.
        ''' </summary>
        Private Sub OnByBuilding_DatasetOperationCompleted(ByVal arg As Object)
            ' The event is raised only when something has subscribed to
            ' ByBuilding_DatasetCompleted.
            If (Not (Me.ByBuilding_DatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByBuilding_DatasetCompleted(Me, New ByBuilding_DatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding, with the SOAPAction for ByBuilding_Combined. This variant
        ''' adds Language and ContentType, which are serialized as values of enLanguage and
        ''' enContentType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByBuilding_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByBuilding_Combined(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' Town precedes JustBuildings here. Language and ContentType come last, after
            ' AccountCode, LicenseKey and MachineId, and the array mirrors that order position by
            ' position.
            Dim results() As Object = Me.Invoke("ByBuilding_Combined", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId, Language, ContentType})
            ' Casts index 0 to CombinedResults, the same type that EndByBuilding_Combined and the
            ' street-key Combined calls return.
            Return CType(results(0),CombinedResults)
        End Function
        
        ''' <summary>
        ''' Takes the same eight request arguments as ByBuilding_Combined, plus the callback and
        ''' asyncState that BeginInvoke needs. The returned IAsyncResult is the only handle for
        ''' collecting the reply.
        ''' </summary>
        Public Function BeginByBuilding_Combined(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByBuilding_Combined", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pairs with BeginByBuilding_Combined. It blocks until that request finishes and rethrows
        ''' any failure the request hit.
        ''' </summary>
        Public Function EndByBuilding_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            ' Reads the reply stored for the given asyncResult; the cast on the next line expects
            ' it to hold CombinedResults.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CombinedResults)
        End Function
        
        ''' <summary>
        ''' Forwards to the userState overload with Nothing, so the request array is built in one
        ''' place only.
        ''' </summary>
        Public Overloads Sub ByBuilding_CombinedAsync(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            Me.ByBuilding_CombinedAsync(Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts ByBuilding_Combined on the event-based path. The enum arguments are boxed into
        ''' the Object array alongside the strings and the Boolean.
        ''' </summary>
        Public Overloads Sub ByBuilding_CombinedAsync(ByVal Building As String, ByVal Town As String, ByVal JustBuildings As Boolean, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            ' Binds OnByBuilding_CombinedOperationCompleted once per proxy instance and reuses it
            ' afterwards.
            If (Me.ByBuilding_CombinedOperationCompleted Is Nothing) Then
                Me.ByBuilding_CombinedOperationCompleted = AddressOf Me.OnByBuilding_CombinedOperationCompleted
            End If
            ' The argument order and the userState passed here must match what ByBuilding_Combined
            ' and its completed handler expect.
            Me.InvokeAsync("ByBuilding_Combined", New Object() {Building, Town, JustBuildings, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByBuilding_CombinedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the ByBuilding_Combined request ends, whether it succeeded, failed or was
        ''' cancelled. All three outcomes travel in the same event arguments.
        ''' </summary>
        Private Sub OnByBuilding_CombinedOperationCompleted(ByVal arg As Object)
            ' With no subscribers, nothing is raised and no exception surfaces, even if the
            ' request failed.
            If (Not (Me.ByBuilding_CombinedCompletedEvent) Is Nothing) Then
                ' Unpacks the base completion so its four parts can be copied into the typed
                ' arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByBuilding_CombinedCompleted(Me, New ByBuilding_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by a street key and returns InterimResults, the same result type as
        ''' ByLocalityKey and ByLocation. The call blocks the current thread for the whole round
        ''' trip.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreetKey", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreetKey(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Four positional arguments: StreetKey, then the AccountCode, LicenseKey and MachineId
            ' trio that every operation here sends.
            Dim results() As Object = Me.Invoke("ByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId})
            ' A first element that is not InterimResults makes CType throw InvalidCastException; a
            ' Nothing reply is returned as Nothing.
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Starts ByStreetKey and returns at once. The callback, if given, runs when the reply is
        ''' ready and should pass the IAsyncResult it receives to EndByStreetKey.
        ''' </summary>
        Public Function BeginByStreetKey(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the ByStreetKey reply, waiting if the request is still running.
        ''' </summary>
        Public Function EndByStreetKey(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Same as the overload below, but with no userState attached to the request.
        ''' </summary>
        Public Overloads Sub ByStreetKeyAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByStreetKeyAsync(StreetKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByStreetKey; the outcome is reported through ByStreetKeyCompleted.
        ''' </summary>
        Public Overloads Sub ByStreetKeyAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily stores OnByStreetKeyOperationCompleted so repeated calls share one delegate.
            If (Me.ByStreetKeyOperationCompleted Is Nothing) Then
                Me.ByStreetKeyOperationCompleted = AddressOf Me.OnByStreetKeyOperationCompleted
            End If
            ' userState is carried through InvokeAsync and returned in the completed event
            ' arguments.
            Me.InvokeAsync("ByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, Me.ByStreetKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class completion to the ByStreetKeyCompleted event.
        ''' </summary>
        Private Sub OnByStreetKeyOperationCompleted(ByVal arg As Object)
            ' Without a handler, the completion is discarded silently.
            If (Not (Me.ByStreetKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByStreetKeyCompleted(Me, New ByStreetKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the street-key lookup. It sends the same four arguments as ByStreetKey
        ''' under its own SOAPAction and returns System.Data.DataSet instead of InterimResults.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreetKey_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreetKey_DataSet(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The operation name string must spell this method's name exactly as declared,
            ' including the capital S in "DataSet" that the building operation writes as
            ' "Dataset".
            Dim results() As Object = Me.Invoke("ByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId})
            ' Index 0 is the DataSet; another type makes the cast throw.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begins ByStreetKey_DataSet; finish it only with EndByStreetKey_DataSet.
        ''' </summary>
        Public Function BeginByStreetKey_DataSet(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the started request completes, then returns its DataSet or throws the
        ''' request's error.
        ''' </summary>
        Public Function EndByStreetKey_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub ByStreetKey_DataSetAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByStreetKey_DataSetAsync(StreetKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByStreetKey_DataSet, completed through ByStreetKey_DataSetCompleted.
        ''' </summary>
        Public Overloads Sub ByStreetKey_DataSetAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Creates the delegate for this operation on first use only.
            If (Me.ByStreetKey_DataSetOperationCompleted Is Nothing) Then
                Me.ByStreetKey_DataSetOperationCompleted = AddressOf Me.OnByStreetKey_DataSetOperationCompleted
            End If
            ' Uses the same four-argument order as the synchronous ByStreetKey_DataSet.
            Me.InvokeAsync("ByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, Me.ByStreetKey_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion in ByStreetKey_DataSetCompletedEventArgs.
        ''' </summary>
        Private Sub OnByStreetKey_DataSetOperationCompleted(ByVal arg As Object)
            ' Raised only when a handler has subscribed.
            If (Not (Me.ByStreetKey_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByStreetKey_DataSetCompleted(Me, New ByStreetKey_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Street-key lookup returning CombinedResults. It takes Language and ContentType like
        ''' ByBuilding_Combined, but has no Town or JustBuildings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByStreetKey_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByStreetKey_Combined(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' Language and ContentType follow MachineId, matching the trailing layout of
            ' ByBuilding_Combined.
            Dim results() As Object = Me.Invoke("ByStreetKey_Combined", New Object() {StreetKey, AccountCode, LicenseKey, MachineId, Language, ContentType})
            ' Casts the reply to CombinedResults.
            Return CType(results(0),CombinedResults)
        End Function
        
        ''' <summary>
        ''' Begins the street-key Combined request; callback and asyncState pass straight to
        ''' BeginInvoke.
        ''' </summary>
        Public Function BeginByStreetKey_Combined(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByStreetKey_Combined", New Object() {StreetKey, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a request begun by BeginByStreetKey_Combined and rethrows its failure, if any.
        ''' </summary>
        Public Function EndByStreetKey_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CombinedResults)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ByStreetKey_CombinedAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            Me.ByStreetKey_CombinedAsync(StreetKey, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByStreetKey_Combined; the result arrives through
        ''' ByStreetKey_CombinedCompleted.
        ''' </summary>
        Public Overloads Sub ByStreetKey_CombinedAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            ' Creates and stores the delegate for this operation only once.
            If (Me.ByStreetKey_CombinedOperationCompleted Is Nothing) Then
                Me.ByStreetKey_CombinedOperationCompleted = AddressOf Me.OnByStreetKey_CombinedOperationCompleted
            End If
            ' The six request values are placed in the same order as the synchronous method's
            ' parameters.
            Me.InvokeAsync("ByStreetKey_Combined", New Object() {StreetKey, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByStreetKey_CombinedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion into ByStreetKey_CombinedCompletedEventArgs.
        ''' </summary>
        Private Sub OnByStreetKey_CombinedOperationCompleted(ByVal arg As Object)
            ' Skipped when there are no subscribers.
            If (Not (Me.ByStreetKey_CombinedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByStreetKey_CombinedCompleted(Me, New ByStreetKey_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by a locality key and returns InterimResults, with the same shape of call as
        ''' ByStreetKey.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByLocalityKey", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByLocalityKey(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' LocalityKey first, then the shared trio of account arguments.
            Dim results() As Object = Me.Invoke("ByLocalityKey", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId})
            ' Expects InterimResults at index 0.
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begins ByLocalityKey; pair it with EndByLocalityKey.
        ''' </summary>
        Public Function BeginByLocalityKey(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByLocalityKey", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and unwraps the ByLocalityKey reply.
        ''' </summary>
        Public Function EndByLocalityKey(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ByLocalityKeyAsync(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByLocalityKeyAsync(LocalityKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByLocalityKey, reported through ByLocalityKeyCompleted.
        ''' </summary>
        Public Overloads Sub ByLocalityKeyAsync(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Delegate created once per proxy instance.
            If (Me.ByLocalityKeyOperationCompleted Is Nothing) Then
                Me.ByLocalityKeyOperationCompleted = AddressOf Me.OnByLocalityKeyOperationCompleted
            End If
            ' The state object travels with the request to the completed handler.
            Me.InvokeAsync("ByLocalityKey", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId}, Me.ByLocalityKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Re-raises completion as ByLocalityKeyCompleted.
        ''' </summary>
        Private Sub OnByLocalityKeyOperationCompleted(ByVal arg As Object)
            ' Dropped silently if nobody listens.
            If (Not (Me.ByLocalityKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByLocalityKeyCompleted(Me, New ByLocalityKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet counterpart of ByLocalityKey, sending the same arguments to its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByLocalityKey_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByLocalityKey_DataSet(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The name string must match the method's name exactly.
            Dim results() As Object = Me.Invoke("ByLocalityKey_DataSet", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet at index 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begins ByLocalityKey_DataSet for completion by EndByLocalityKey_DataSet.
        ''' </summary>
        Public Function BeginByLocalityKey_DataSet(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByLocalityKey_DataSet", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the started request ends, then returns its DataSet.
        ''' </summary>
        Public Function EndByLocalityKey_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with no userState.
        ''' </summary>
        Public Overloads Sub ByLocalityKey_DataSetAsync(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByLocalityKey_DataSetAsync(LocalityKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByLocalityKey_DataSet.
        ''' </summary>
        Public Overloads Sub ByLocalityKey_DataSetAsync(ByVal LocalityKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Delegate created on first call.
            If (Me.ByLocalityKey_DataSetOperationCompleted Is Nothing) Then
                Me.ByLocalityKey_DataSetOperationCompleted = AddressOf Me.OnByLocalityKey_DataSetOperationCompleted
            End If
            ' Same argument order as the synchronous form.
            Me.InvokeAsync("ByLocalityKey_DataSet", New Object() {LocalityKey, AccountCode, LicenseKey, MachineId}, Me.ByLocalityKey_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion in ByLocalityKey_DataSetCompletedEventArgs.
        ''' </summary>
        Private Sub OnByLocalityKey_DataSetOperationCompleted(ByVal arg As Object)
            ' Raised only for subscribed handlers.
            If (Not (Me.ByLocalityKey_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByLocalityKey_DataSetCompleted(Me, New ByLocalityKey_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up from a free location string and returns InterimResults.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByLocation", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByLocation(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Location, then AccountCode, LicenseKey and MachineId.
            Dim results() As Object = Me.Invoke("ByLocation", New Object() {Location, AccountCode, LicenseKey, MachineId})
            ' Expects InterimResults at index 0.
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begins ByLocation; finish it with EndByLocation.
        ''' </summary>
        Public Function BeginByLocation(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByLocation", New Object() {Location, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the ByLocation reply, waiting if needed.
        ''' </summary>
        Public Function EndByLocation(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ByLocationAsync(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByLocationAsync(Location, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByLocation, reported through ByLocationCompleted.
        ''' </summary>
        Public Overloads Sub ByLocationAsync(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Creates the delegate for this operation once.
            If (Me.ByLocationOperationCompleted Is Nothing) Then
                Me.ByLocationOperationCompleted = AddressOf Me.OnByLocationOperationCompleted
            End If
            ' userState is returned in the completed arguments.
            Me.InvokeAsync("ByLocation", New Object() {Location, AccountCode, LicenseKey, MachineId}, Me.ByLocationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the completion to ByLocationCompleted.
        ''' </summary>
        Private Sub OnByLocationOperationCompleted(ByVal arg As Object)
            ' No handler means no event and no exception.
            If (Not (Me.ByLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByLocationCompleted(Me, New ByLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of ByLocation under its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByLocation_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByLocation_DataSet(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same four arguments as ByLocation.
            Dim results() As Object = Me.Invoke("ByLocation_DataSet", New Object() {Location, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet at index 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begins ByLocation_DataSet.
        ''' </summary>
        Public Function BeginByLocation_DataSet(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByLocation_DataSet", New Object() {Location, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Ends ByLocation_DataSet and rethrows any request failure.
        ''' </summary>
        Public Function EndByLocation_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ByLocation_DataSetAsync(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByLocation_DataSetAsync(Location, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based ByLocation_DataSet.
        ''' </summary>
        Public Overloads Sub ByLocation_DataSetAsync(ByVal Location As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Delegate created on first use.
            If (Me.ByLocation_DataSetOperationCompleted Is Nothing) Then
                Me.ByLocation_DataSetOperationCompleted = AddressOf Me.OnByLocation_DataSetOperationCompleted
            End If
            ' Same argument order as the synchronous form.
            Me.InvokeAsync("ByLocation_DataSet", New Object() {Location, AccountCode, LicenseKey, MachineId}, Me.ByLocation_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion in ByLocation_DataSetCompletedEventArgs.
        ''' </summary>
        Private Sub OnByLocation_DataSetOperationCompleted(ByVal arg As Object)
            ' Raised only when subscribed.
            If (Not (Me.ByLocation_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByLocation_DataSetCompleted(Me, New ByLocation_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches by Id and returns LocationResults2. The sibling Location call takes the same
        ''' arguments but returns LocationResults, and the two differ only in SOAPAction and
        ''' operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Location2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Location2(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As LocationResults2
            ' Id, then the three account arguments.
            Dim results() As Object = Me.Invoke("Location2", New Object() {Id, AccountCode, LicenseKey, MachineId})
            ' Casts index 0 to LocationResults2; a LocationResults value would not pass this cast.
            Return CType(results(0),LocationResults2)
        End Function
        
        ''' <summary>
        ''' Begins Location2; pair it with EndLocation2, not EndLocation.
        ''' </summary>
        Public Function BeginLocation2(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Location2", New Object() {Id, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unwraps the Location2 reply as LocationResults2.
        ''' </summary>
        Public Function EndLocation2(ByVal asyncResult As System.IAsyncResult) As LocationResults2
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LocationResults2)
        End Function
        
        ''' <summary>
        ''' Forwards with no userState.
        ''' </summary>
        Public Overloads Sub Location2Async(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Location2Async(Id, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based Location2, reported through Location2Completed.
        ''' </summary>
        Public Overloads Sub Location2Async(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Delegate created once.
            If (Me.Location2OperationCompleted Is Nothing) Then
                Me.Location2OperationCompleted = AddressOf Me.OnLocation2OperationCompleted
            End If
            ' The state object travels with the request.
            Me.InvokeAsync("Location2", New Object() {Id, AccountCode, LicenseKey, MachineId}, Me.Location2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Re-raises completion as Location2Completed.
        ''' </summary>
        Private Sub OnLocation2OperationCompleted(ByVal arg As Object)
            ' Skipped without subscribers.
            If (Not (Me.Location2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Location2Completed(Me, New Location2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches by Id and returns LocationResults, under the Location SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Location", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Location(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As LocationResults
            ' Same four arguments as Location2, sent under a different operation name.
            Dim results() As Object = Me.Invoke("Location", New Object() {Id, AccountCode, LicenseKey, MachineId})
            ' Expects LocationResults at index 0.
            Return CType(results(0),LocationResults)
        End Function
        
        ''' <summary>
        ''' Begins Location; finish it with EndLocation.
        ''' </summary>
        Public Function BeginLocation(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Location", New Object() {Id, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and unwraps the Location reply.
        ''' </summary>
        Public Function EndLocation(ByVal asyncResult As System.IAsyncResult) As LocationResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LocationResults)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub LocationAsync(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.LocationAsync(Id, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based Location, reported through LocationCompleted.
        ''' </summary>
        Public Overloads Sub LocationAsync(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Delegate created on first call.
            If (Me.LocationOperationCompleted Is Nothing) Then
                Me.LocationOperationCompleted = AddressOf Me.OnLocationOperationCompleted
            End If
            ' The argument order matches the synchronous Location.
            Me.InvokeAsync("Location", New Object() {Id, AccountCode, LicenseKey, MachineId}, Me.LocationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the completion to LocationCompleted.
        ''' </summary>
        Private Sub OnLocationOperationCompleted(ByVal arg As Object)
            ' Dropped if nobody listens.
            If (Not (Me.LocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LocationCompleted(Me, New LocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the Id lookup, with the same arguments as Location.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Location_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Location_DataSet(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The name string must match the method's name exactly.
            Dim results() As Object = Me.Invoke("Location_DataSet", New Object() {Id, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet at index 0; another type makes the cast throw.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begins Location_DataSet and returns an IAsyncResult for collecting the reply.
        ''' </summary>
        Public Function BeginLocation_DataSet(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' callback and asyncState are handed to BeginInvoke unchanged.
            Return Me.BeginInvoke("Location_DataSet", New Object() {Id, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace
