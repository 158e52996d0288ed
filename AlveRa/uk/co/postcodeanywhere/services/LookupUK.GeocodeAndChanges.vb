' Wraps a set of remote SOAP operations as methods on an HTTP SOAP client: geocoding by postcode,
' address id or free-text address, measuring distance between two places, checking a batch of
' postcodes for changes, and fetching an address. Each operation is offered in four call styles. A
' blocking call sends the request through Invoke and casts the first result, a Begin/End pair
' follows the IAsyncResult pattern, and an event-based ...Async call finishes in a private
' On...OperationCompleted handler that raises a ...Completed event. Most operations come twice,
' once returning a typed result class and once a System.Data.DataSet under a "_DataSet" action
' name. All styles of one operation share the metadata on the attributed synchronous method, found
' by the name string each one passes, so names, argument order and argument counts must stay in
' step across the four.
Option Strict On
Option Explicit On


Namespace uk.co.postcodeanywhere.services
    
    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Receives the completion object that the base class posts when a ByPoBox_DataSetAsync
        ''' call ends, and turns it into the typed event for subscribers; it runs once per call,
        ''' whether the call succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnByPoBox_DataSetOperationCompleted(ByVal arg As Object)
            ' In Visual Basic an event's hidden delegate field is the event name plus "Event";
            ' testing it for Nothing skips building the args object when no handler is attached,
            ' since RaiseEvent would then do nothing anyway.
            If (Not (Me.ByPoBox_DataSetCompletedEvent) Is Nothing) Then
                ' The argument is typed Object because it arrives through a SendOrPostCallback;
                ' the cast expects the InvokeCompletedEventArgs the base class posts and would
                ' throw InvalidCastException for anything else.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the whole result array, Error holds any exception from the call (a
                ' SOAP fault included) instead of it being thrown on this thread, Cancelled is set
                ' after CancelAsync, and UserState is the token the caller passed in.
                RaiseEvent ByPoBox_DataSetCompleted(Me, New ByPoBox_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute gives the SOAPAction value and the request and response XML namespaces;
        ''' Wrapped puts all parameters inside one element named after the operation, and Literal
        ''' serializes them by XML schema rather than SOAP encoding. Every operation in this class
        ''' uses the same settings and differs only in action name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodePostcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodePostcode(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As GeocodeResults
            ' Invoke looks up the attributed method by the name passed here, so the string must
            ' equal this method's name. The arguments must follow the declared parameter order,
            ' because the serializer maps them to elements by position: Postcode becomes the first
            ' child element and MachineId the sixth. The call blocks until the reply arrives and
            ' throws a SoapException on a fault.
            Dim results() As Object = Me.Invoke("GeocodePostcode", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId})
            ' Element 0 of the result array is the return value; Option Strict requires the
            ' explicit cast from Object, and a reply without a result element yields Nothing
            ' rather than an error here.
            Return CType(results(0),GeocodeResults)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The returned IAsyncResult must later go to
        ''' EndGeocodePostcode; callback, if given, runs when the reply is ready, and asyncState can
        ''' be read back from IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginGeocodePostcode(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Passes "GeocodePostcode" rather than this method's own name so that the attribute on
            ' the synchronous method is reused; renaming that method without changing this string
            ' breaks this call.
            Return Me.BeginInvoke("GeocodePostcode", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the request started by BeginGeocodePostcode finishes and rethrows any
        ''' failure from it there; asyncResult must come from that Begin call on this same instance.
        ''' </summary>
        Public Function EndGeocodePostcode(ByVal asyncResult As System.IAsyncResult) As GeocodeResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),GeocodeResults)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so no token is left to tell concurrent calls of this
        ''' operation apart in the completed event or to target one of them with CancelAsync.
        ''' </summary>
        Public Overloads Sub GeocodePostcodeAsync(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodePostcodeAsync(Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once and reports through the GeocodePostcodeCompleted event. The base class
        ''' captures the caller's synchronization context when the call starts and posts the
        ''' completion to it, so in a Windows Forms program the handler runs on the thread that made
        ''' the call.
        ''' </summary>
        Public Overloads Sub GeocodePostcodeAsync(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The callback delegate is created only on first use and kept in a field, so every
            ' later call of this operation reuses the same instance.
            If (Me.GeocodePostcodeOperationCompleted Is Nothing) Then
                Me.GeocodePostcodeOperationCompleted = AddressOf Me.OnGeocodePostcodeOperationCompleted
            End If
            ' userState goes to the base class, which hands it back unchanged in the completed
            ' event args and uses it to find this call for CancelAsync.
            Me.InvokeAsync("GeocodePostcode", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodePostcodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class's untyped completion into the GeocodePostcodeCompleted event,
        ''' copying result array, error, cancel flag and user state into the operation's own args
        ''' type.
        ''' </summary>
        Private Sub OnGeocodePostcodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeocodePostcodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodePostcodeCompleted(Me, New GeocodePostcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same six parameters and order as GeocodePostcode but a different action, so the reply is
        ''' read into a DataSet instead of the GeocodeResults class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodePostcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodePostcode_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The argument array matches the typed variant element for element, so a caller can
            ' switch between the two forms without reordering anything.
            Dim results() As Object = Me.Invoke("GeocodePostcode_DataSet", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId})
            ' A reply with no DataSet element makes the cast yield Nothing, so callers should
            ' check the result before reading its Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin half of the DataSet variant; its IAsyncResult belongs to this operation and must
        ''' be ended with EndGeocodePostcode_DataSet, not with EndGeocodePostcode, which would cast
        ''' the result to the wrong type.
        ''' </summary>
        Public Function BeginGeocodePostcode_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GeocodePostcode_DataSet", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndGeocodePostcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke returns the same result array shape as Invoke, so element 0 is again the
            ' DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GeocodePostcode_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodePostcode_DataSetAsync(Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based DataSet form; its delegate field and completed event are separate from those
        ''' of GeocodePostcodeAsync, so handlers for one form never see the other's results.
        ''' </summary>
        Public Overloads Sub GeocodePostcode_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.GeocodePostcode_DataSetOperationCompleted Is Nothing) Then
                Me.GeocodePostcode_DataSetOperationCompleted = AddressOf Me.OnGeocodePostcode_DataSetOperationCompleted
            End If
            ' The operation name here selects the DataSet action's attribute; sending
            ' "GeocodePostcode" instead would return the typed result while the handler expects a
            ' DataSet.
            Me.InvokeAsync("GeocodePostcode_DataSet", New Object() {Postcode, Building, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodePostcode_DataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGeocodePostcode_DataSetOperationCompleted(ByVal arg As Object)
            ' Same guard as in the other handlers: args are built only when
            ' GeocodePostcode_DataSetCompleted has at least one handler.
            If (Not (Me.GeocodePostcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodePostcode_DataSetCompleted(Me, New GeocodePostcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Geocodes from an address identifier instead of a postcode and building, so it takes five
        ''' arguments rather than six while keeping the same Accuracy and credential parameters at
        ''' the end.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodeAddressId", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodeAddressId(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As GeocodeResults
            ' The array {Id, Accuracy, AccountCode, LicenseKey, MachineId} has five elements,
            ' indices 0 to 4, one per parameter; a parameter added to the signature has to be
            ' added here at the same position, or the message sent no longer matches the declared
            ' parameters.
            Dim results() As Object = Me.Invoke("GeocodeAddressId", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),GeocodeResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the address-id lookup; the argument array repeats the synchronous one
        ''' exactly, so any change to that must be copied here, in the Async form and in both
        ''' DataSet forms.
        ''' </summary>
        Public Function BeginGeocodeAddressId(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GeocodeAddressId", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes a BeginGeocodeAddressId call; like the other End methods, a failed call
        ''' surfaces its exception here, not in Begin.
        ''' </summary>
        Public Function EndGeocodeAddressId(ByVal asyncResult As System.IAsyncResult) As GeocodeResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),GeocodeResults)
        End Function
        
        Public Overloads Sub GeocodeAddressIdAsync(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodeAddressIdAsync(Id, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call to this overload starts a separate request; giving each one a distinct
        ''' userState is what lets a handler match a reply to the request that caused it.
        ''' </summary>
        Public Overloads Sub GeocodeAddressIdAsync(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.GeocodeAddressIdOperationCompleted Is Nothing) Then
                Me.GeocodeAddressIdOperationCompleted = AddressOf Me.OnGeocodeAddressIdOperationCompleted
            End If
            ' Unlike the Begin form, no callback is taken from the caller: completion always goes
            ' through the stored delegate and then the GeocodeAddressIdCompleted event.
            Me.InvokeAsync("GeocodeAddressId", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodeAddressIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised once per finished address-id request; a handler should check Error and Cancelled
        ''' in the args before using any result.
        ''' </summary>
        Private Sub OnGeocodeAddressIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeocodeAddressIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodeAddressIdCompleted(Me, New GeocodeAddressIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the address-id lookup, with the same five parameters in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodeAddressId_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodeAddressId_DataSet(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same five-element argument array as GeocodeAddressId, sent under the "_DataSet"
            ' action.
            Dim results() As Object = Me.Invoke("GeocodeAddressId_DataSet", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGeocodeAddressId_DataSet(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin form for the DataSet reply; pair it only with EndGeocodeAddressId_DataSet.
            Return Me.BeginInvoke("GeocodeAddressId_DataSet", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndGeocodeAddressId_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GeocodeAddressId_DataSetAsync(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodeAddressId_DataSetAsync(Id, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field is checked and set without a lock, so two threads starting their
        ''' first call together may each assign it; both assign an equal delegate, so the outcome is
        ''' the same.
        ''' </summary>
        Public Overloads Sub GeocodeAddressId_DataSetAsync(ByVal Id As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.GeocodeAddressId_DataSetOperationCompleted Is Nothing) Then
                Me.GeocodeAddressId_DataSetOperationCompleted = AddressOf Me.OnGeocodeAddressId_DataSetOperationCompleted
            End If
            Me.InvokeAsync("GeocodeAddressId_DataSet", New Object() {Id, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodeAddressId_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the posted completion into GeocodeAddressId_DataSetCompleted, using the same
        ''' Event-suffix guard as the other handlers.
        ''' </summary>
        Private Sub OnGeocodeAddressId_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeocodeAddressId_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodeAddressId_DataSetCompleted(Me, New GeocodeAddressId_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Geocodes from a single free-text Address string rather than structured fields, with the
        ''' same Accuracy and credential parameters as the other geocode calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodeAddress", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodeAddress(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As GeocodeResults
            ' Five arguments, Address first; the action name string must match this method's name
            ' for Invoke to find the attribute above.
            Dim results() As Object = Me.Invoke("GeocodeAddress", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),GeocodeResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the free-text address lookup; the request runs on a background I/O path
        ''' while the caller continues.
        ''' </summary>
        Public Function BeginGeocodeAddress(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GeocodeAddress", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndGeocodeAddress(ByVal asyncResult As System.IAsyncResult) As GeocodeResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),GeocodeResults)
        End Function
        
        ''' <summary>
        ''' Short overload for callers that need only one outstanding free-text lookup and so no
        ''' userState.
        ''' </summary>
        Public Overloads Sub GeocodeAddressAsync(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodeAddressAsync(Address, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based free-text lookup; results arrive in GeocodeAddressCompleted.
        ''' </summary>
        Public Overloads Sub GeocodeAddressAsync(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.GeocodeAddressOperationCompleted Is Nothing) Then
                Me.GeocodeAddressOperationCompleted = AddressOf Me.OnGeocodeAddressOperationCompleted
            End If
            Me.InvokeAsync("GeocodeAddress", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodeAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion into GeocodeAddressCompleted args; Results is passed as the
        ''' full array and is not unpacked here.
        ''' </summary>
        Private Sub OnGeocodeAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeocodeAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodeAddressCompleted(Me, New GeocodeAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the free-text address lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/GeocodeAddress_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeocodeAddress_DataSet(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same argument order as GeocodeAddress: Address, Accuracy, AccountCode, LicenseKey,
            ' MachineId.
            Dim results() As Object = Me.Invoke("GeocodeAddress_DataSet", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGeocodeAddress_DataSet(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GeocodeAddress_DataSet", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndGeocodeAddress_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GeocodeAddress_DataSetAsync(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.GeocodeAddress_DataSetAsync(Address, Accuracy, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based DataSet free-text lookup, with its own delegate field and event.
        ''' </summary>
        Public Overloads Sub GeocodeAddress_DataSetAsync(ByVal Address As String, ByVal Accuracy As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.GeocodeAddress_DataSetOperationCompleted Is Nothing) Then
                Me.GeocodeAddress_DataSetOperationCompleted = AddressOf Me.OnGeocodeAddress_DataSetOperationCompleted
            End If
            Me.InvokeAsync("GeocodeAddress_DataSet", New Object() {Address, Accuracy, AccountCode, LicenseKey, MachineId}, Me.GeocodeAddress_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GeocodeAddress_DataSetCompleted once per finished call when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnGeocodeAddress_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeocodeAddress_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeocodeAddress_DataSetCompleted(Me, New GeocodeAddress_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks for the distance between two places; all seven parameters are strings, with the
        ''' route given by Origin and Destination and the kind and cost of the calculation by
        ''' DistanceType and Cost.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Distance2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Distance2(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As DistanceResults
            ' Positions are Origin 0, Destination 1, DistanceType 2, Cost 3, AccountCode 4,
            ' LicenseKey 5, MachineId 6. Because every argument is a String, swapping Origin and
            ' Destination here would compile and send the reverse route without any error.
            Dim results() As Object = Me.Invoke("Distance2", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),DistanceResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the distance request; it must carry the same seven-element array as
        ''' Distance2.
        ''' </summary>
        Public Function BeginDistance2(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Distance2", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a BeginDistance2 call and casts element 0 to DistanceResults.
        ''' </summary>
        Public Function EndDistance2(ByVal asyncResult As System.IAsyncResult) As DistanceResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DistanceResults)
        End Function
        
        Public Overloads Sub Distance2Async(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Distance2Async(Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based distance request; results arrive in Distance2Completed on the caller's
        ''' synchronization context.
        ''' </summary>
        Public Overloads Sub Distance2Async(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.Distance2OperationCompleted Is Nothing) Then
                Me.Distance2OperationCompleted = AddressOf Me.OnDistance2OperationCompleted
            End If
            Me.InvokeAsync("Distance2", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId}, Me.Distance2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the posted completion into Distance2Completed args, once per finished request.
        ''' </summary>
        Private Sub OnDistance2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Distance2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Distance2Completed(Me, New Distance2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the distance request, with the same seven parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Distance2_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Distance2_DataSet(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same seven-position layout as Distance2, sent under the "Distance2_DataSet" action.
            Dim results() As Object = Me.Invoke("Distance2_DataSet", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin half for the DataSet distance reply; pair it only with EndDistance2_DataSet.
        ''' </summary>
        Public Function BeginDistance2_DataSet(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Distance2_DataSet", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndDistance2_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Distance2_DataSetAsync(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Distance2_DataSetAsync(Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based DataSet distance request, reporting through Distance2_DataSetCompleted.
        ''' </summary>
        Public Overloads Sub Distance2_DataSetAsync(ByVal Origin As String, ByVal Destination As String, ByVal DistanceType As String, ByVal Cost As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.Distance2_DataSetOperationCompleted Is Nothing) Then
                Me.Distance2_DataSetOperationCompleted = AddressOf Me.OnDistance2_DataSetOperationCompleted
            End If
            Me.InvokeAsync("Distance2_DataSet", New Object() {Origin, Destination, DistanceType, Cost, AccountCode, LicenseKey, MachineId}, Me.Distance2_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handler for the DataSet distance request, with the same Event-suffix guard as the
        ''' others.
        ''' </summary>
        Private Sub OnDistance2_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.Distance2_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Distance2_DataSetCompleted(Me, New Distance2_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends many postcodes in one request to check them for changes; it takes only the array
        ''' and two credential strings, with no MachineId, unlike the single-item operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchPostcodeChanges", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchPostcodeChanges(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String) As BatchPostcodeChangesResults
            ' The whole Postcodes array is one element of the argument array, so the array always
            ' has three items however many postcodes are sent: two postcodes still give
            ' {Postcodes, AccountCode, LicenseKey}. The serializer writes that array as a list of
            ' child elements inside the first parameter element.
            Dim results() As Object = Me.Invoke("BatchPostcodeChanges", New Object() {Postcodes, AccountCode, LicenseKey})
            Return CType(results(0),BatchPostcodeChangesResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the batch check; large batches make this non-blocking form more useful
        ''' than for the single-item calls, since the caller is not held while the whole batch is
        ''' processed.
        ''' </summary>
        Public Function BeginBatchPostcodeChanges(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("BatchPostcodeChanges", New Object() {Postcodes, AccountCode, LicenseKey}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes a BeginBatchPostcodeChanges call and casts element 0 to
        ''' BatchPostcodeChangesResults.
        ''' </summary>
        Public Function EndBatchPostcodeChanges(ByVal asyncResult As System.IAsyncResult) As BatchPostcodeChangesResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),BatchPostcodeChangesResults)
        End Function
        
        Public Overloads Sub BatchPostcodeChangesAsync(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String)
            Me.BatchPostcodeChangesAsync(Postcodes, AccountCode, LicenseKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based batch check; the Postcodes array is kept by reference until the request is
        ''' serialized, so changing it right after this call may change what is sent.
        ''' </summary>
        Public Overloads Sub BatchPostcodeChangesAsync(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal userState As Object)
            If (Me.BatchPostcodeChangesOperationCompleted Is Nothing) Then
                Me.BatchPostcodeChangesOperationCompleted = AddressOf Me.OnBatchPostcodeChangesOperationCompleted
            End If
            ' Three-element argument array, the same as in the synchronous and Begin forms.
            Me.InvokeAsync("BatchPostcodeChanges", New Object() {Postcodes, AccountCode, LicenseKey}, Me.BatchPostcodeChangesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises BatchPostcodeChangesCompleted once per finished batch request.
        ''' </summary>
        Private Sub OnBatchPostcodeChangesOperationCompleted(ByVal arg As Object)
            If (Not (Me.BatchPostcodeChangesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BatchPostcodeChangesCompleted(Me, New BatchPostcodeChangesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the batch check, with the same array and two credential parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/BatchPostcodeChanges_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BatchPostcodeChanges_DataSet(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String) As System.Data.DataSet
            ' Again the postcode array stays a single element, giving a three-item argument array.
            Dim results() As Object = Me.Invoke("BatchPostcodeChanges_DataSet", New Object() {Postcodes, AccountCode, LicenseKey})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginBatchPostcodeChanges_DataSet(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("BatchPostcodeChanges_DataSet", New Object() {Postcodes, AccountCode, LicenseKey}, callback, asyncState)
        End Function
        
        Public Function EndBatchPostcodeChanges_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub BatchPostcodeChanges_DataSetAsync(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String)
            Me.BatchPostcodeChanges_DataSetAsync(Postcodes, AccountCode, LicenseKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based DataSet batch check, with its own delegate field and completed event.
        ''' </summary>
        Public Overloads Sub BatchPostcodeChanges_DataSetAsync(ByVal Postcodes() As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal userState As Object)
            If (Me.BatchPostcodeChanges_DataSetOperationCompleted Is Nothing) Then
                Me.BatchPostcodeChanges_DataSetOperationCompleted = AddressOf Me.OnBatchPostcodeChanges_DataSetOperationCompleted
            End If
            Me.InvokeAsync("BatchPostcodeChanges_DataSet", New Object() {Postcodes, AccountCode, LicenseKey}, Me.BatchPostcodeChanges_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the posted completion for the DataSet batch check into its typed args.
        ''' </summary>
        Private Sub OnBatchPostcodeChanges_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.BatchPostcodeChanges_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BatchPostcodeChanges_DataSetCompleted(Me, New BatchPostcodeChanges_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches an address by Id, with Language and ContentType given as enumerations; the
        ''' serializer writes enum members as their XML names, not as numbers. Options comes after
        ''' MachineId here, unlike the other operations, where the credentials end the list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FetchAddress3", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FetchAddress3(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String) As AddressResults2
            ' Seven arguments with Options at index 6; an enum value is boxed into the Object
            ' array and serialized from that box.
            Dim results() As Object = Me.Invoke("FetchAddress3", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options})
            Return CType(results(0),AddressResults2)
        End Function
        
        ''' <summary>
        ''' Begin form of the address fetch, with the same seven-element array including both enum
        ''' values.
        ''' </summary>
        Public Function BeginFetchAddress3(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FetchAddress3", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a BeginFetchAddress3 call and casts element 0 to AddressResults2.
        ''' </summary>
        Public Function EndFetchAddress3(ByVal asyncResult As System.IAsyncResult) As AddressResults2
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),AddressResults2)
        End Function
        
        ''' <summary>
        ''' Short overload passing Nothing as userState; Options is still required and is passed
        ''' through unchanged.
        ''' </summary>
        Public Overloads Sub FetchAddress3Async(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String)
            Me.FetchAddress3Async(Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based address fetch; completion goes through the stored
        ''' FetchAddress3OperationCompleted delegate.
        ''' </summary>
        Public Overloads Sub FetchAddress3Async(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal userState As Object)
            If (Me.FetchAddress3OperationCompleted Is Nothing) Then
                Me.FetchAddress3OperationCompleted = AddressOf Me.OnFetchAddress3OperationCompleted
            End If
            ' Same seven-element array as the synchronous form; the operation name ties this call
            ' to the attribute on FetchAddress3.
            Me.InvokeAsync("FetchAddress3", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, Me.FetchAddress3OperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
