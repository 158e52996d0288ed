' Exposes nearest-location lookups of a SOAP service as calls on the LookupUK client proxy, each
' offered in up to four forms that share one operation name: a blocking call, a Begin/End pair,
' and an event-based Async call with its completion handler. Every form packs its arguments into
' an object array in declaration order and passes it, with the operation string, to the inherited
' Invoke, BeginInvoke or InvokeAsync of SoapHttpClientProtocol. That base class serializes the
' array using the signature and SoapDocumentMethod attribute of the method the string names.
' Replies come back as an object array whose first slot is cast to NearestResults or, for the
' _DataSet variants, to a DataSet. Async forms create their completion delegate once, cache it in
' a field, and the matching On...Completed method turns the base class's InvokeCompletedEventArgs
' into a typed event only when a handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services

    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callback handed to InvokeAsync for the Distance operation. The base class
        ''' calls it once per request, posted through the synchronization context captured when the
        ''' request began. DistanceCompleted handlers therefore run on that context, for example a
        ''' UI thread, rather than on the thread that received the reply.
        ''' </summary>
        Private Sub OnDistanceOperationCompleted(ByVal arg As Object)
            ' DistanceCompletedEvent is the hidden delegate field that Visual Basic keeps behind
            ' the DistanceCompleted event. It is Nothing when no handler is attached, and the
            ' outcome is then dropped without building any event args.
            If (Not (Me.DistanceCompletedEvent) Is Nothing) Then
                ' The cast holds because the base class passes an InvokeCompletedEventArgs here.
                ' The parameter is typed Object only to match the callback delegate's signature.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged. The event
                ' therefore fires for failed and cancelled requests too, and a handler decides
                ' what to read by checking Error and Cancelled first.
                RaiseEvent DistanceCompleted(Me, New DistanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This attribute governs the wire format of every form of the operation, not only this
        ''' method. The first argument is sent as the SOAPAction, and Wrapped style puts all
        ''' arguments inside one NearestPostcode element in the PostcodeAnywhere2 namespace. Literal
        ''' use writes them as plain schema elements rather than SOAP-encoded values. The Begin and
        ''' Async forms find this attribute through the string "NearestPostcode", so renaming this
        ''' method without updating those strings breaks them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestPostcode", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function NearestPostcode(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Invoke sends the request and blocks until the reply is parsed. The array is
            ' positional: element i is serialized as parameter i of the method the string names.
            ' For Easting 530000 and Northing 180000, those values sit at indices 0 and 1, and
            ' MachineId sits at index 7. A SOAP fault surfaces as a SoapException and a network
            ' failure as a WebException, so no result is returned in either case.
            Dim results() As Object = Me.Invoke("NearestPostcode", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId})
            ' Index 0 holds the return value, and later slots would hold ByRef parameters, of
            ' which this method has none. When the slot is Nothing, CType passes it through
            ' without throwing, so callers can receive Nothing rather than an exception.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Starts the same request without blocking. The returned IAsyncResult must be passed once
        ''' to EndNearestPostcode. The callback, when it is not Nothing, is invoked as the request
        ''' completes, and asyncState returns through IAsyncResult.AsyncState without ever being
        ''' sent to the server.
        ''' </summary>
        Public Function BeginNearestPostcode(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The operation string selects NearestPostcode's signature for serialization, so the
            ' array must follow that method's parameter order. The extra callback and asyncState
            ' parameters of this method are not part of it.
            Return Me.BeginInvoke("NearestPostcode", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits if the request is still running, then unpacks the reply. Errors from the request,
        ''' such as a SOAP fault, are rethrown here rather than from BeginNearestPostcode, so this
        ''' is the call to wrap in exception handling.
        ''' </summary>
        Public Function EndNearestPostcode(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unpacks the first slot the same way NearestPostcode does, so the blocking and
            ' Begin/End forms yield the same result for the same reply.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Convenience overload that forwards Nothing as the user state. Its completion event
        ''' carries no token, so a caller running several untagged requests cannot tell their
        ''' completions apart from the event args.
        ''' </summary>
        Public Overloads Sub NearestPostcodeAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestPostcodeAsync(Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The userState object comes back as UserState on NearestPostcodeCompletedEventArgs. It is
        ''' also the token that the inherited CancelAsync takes to cancel this particular request.
        ''' </summary>
        Public Overloads Sub NearestPostcodeAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is built on the first call and cached in this field, so
            ' every later call reuses the same delegate instead of allocating a new one.
            If (Me.NearestPostcodeOperationCompleted Is Nothing) Then
                Me.NearestPostcodeOperationCompleted = AddressOf Me.OnNearestPostcodeOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class later calls the cached delegate with an
            ' InvokeCompletedEventArgs describing success, failure or cancellation.
            Me.InvokeAsync("NearestPostcode", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, Me.NearestPostcodeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Bridges the base class's untyped completion callback to the NearestPostcodeCompleted
        ''' event, passing the raw Results array along for NearestPostcodeCompletedEventArgs to
        ''' expose.
        ''' </summary>
        Private Sub OnNearestPostcodeOperationCompleted(ByVal arg As Object)
            ' The subscriber check runs at completion time, not at call time. A handler attached
            ' after NearestPostcodeAsync starts, but before the reply arrives, still receives the
            ' event.
            If (Not (Me.NearestPostcodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestPostcodeCompleted(Me, New NearestPostcodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This is a separate server operation with the same eight inputs as NearestPostcode. Only
        ''' the operation string, SOAPAction and wrapper element differ, and the reply is read as an
        ''' ADO.NET DataSet instead of a NearestResults object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestPostcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function NearestPostcode_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Packs the arguments exactly as NearestPostcode does. The string must name this
            ' method so that the reply is deserialized against the DataSet return type declared
            ' here.
            Dim results() As Object = Me.Invoke("NearestPostcode_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId})
            ' A DataSet reply carries its own schema, so the tables and columns a caller finds
            ' depend on the server's reply rather than on any type in this client.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Non-blocking start of the DataSet request. Pair it with EndNearestPostcode_DataSet, not
        ''' EndNearestPostcode, because each End method casts the reply to its own operation's
        ''' return type.
        ''' </summary>
        Public Function BeginNearestPostcode_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestPostcode_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Blocks if the request is still running and rethrows any request error. A reply that does
        ''' not hold a DataSet, such as one started by BeginNearestPostcode, fails the cast below
        ''' with an InvalidCastException.
        ''' </summary>
        Public Function EndNearestPostcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state to the full overload below.
        ''' </summary>
        Public Overloads Sub NearestPostcode_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestPostcode_DataSetAsync(Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub NearestPostcode_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' This operation keeps its own cached delegate, separate from NearestPostcode's, so
            ' each request raises only its own completion event.
            If (Me.NearestPostcode_DataSetOperationCompleted Is Nothing) Then
                Me.NearestPostcode_DataSetOperationCompleted = AddressOf Me.OnNearestPostcode_DataSetOperationCompleted
            End If
            ' Uses the same argument order as the blocking form. The outcome arrives through
            ' NearestPostcode_DataSetCompleted rather than as a return value.
            Me.InvokeAsync("NearestPostcode_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, Me.NearestPostcode_DataSetOperationCompleted, userState)
        End Sub

        Private Sub OnNearestPostcode_DataSetOperationCompleted(ByVal arg As Object)
            ' Builds NearestPostcode_DataSetCompletedEventArgs only when a handler is subscribed.
            ' Cancelled is set when the request was stopped through CancelAsync with this call's
            ' user state.
            If (Not (Me.NearestPostcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestPostcode_DataSetCompleted(Me, New NearestPostcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes exactly the same argument list as NearestPostcode but targets the NearestProperty
        ''' operation. The reply is cast to the same NearestResults type, so callers can process
        ''' property and postcode results with one code path.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestProperty", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function NearestProperty(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Because the two argument lists are identical, a body copied with the wrong operation
            ' string would compile and run yet send the other request. The string here must stay
            ' "NearestProperty".
            Dim results() As Object = Me.Invoke("NearestProperty", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId})
            ' Same first-slot unpacking as the other NearestResults calls, so a Nothing reply is
            ' returned as Nothing rather than raising an error.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Begin form of NearestProperty. Only the first eight values reach the server, while
        ''' callback and asyncState stay on the client side.
        ''' </summary>
        Public Function BeginNearestProperty(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestProperty", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Call once for each BeginNearestProperty. Faults and transport errors raised during the
        ''' request are rethrown here.
        ''' </summary>
        Public Function EndNearestProperty(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Shortcut that sends no user state, so the completion event's UserState is Nothing.
        ''' </summary>
        Public Overloads Sub NearestPropertyAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestPropertyAsync(Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The userState value tags this request in NearestPropertyCompletedEventArgs and lets
        ''' CancelAsync target it.
        ''' </summary>
        Public Overloads Sub NearestPropertyAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The first call stores the delegate, and later calls find the field already set and
            ' skip creating it.
            If (Me.NearestPropertyOperationCompleted Is Nothing) Then
                Me.NearestPropertyOperationCompleted = AddressOf Me.OnNearestPropertyOperationCompleted
            End If
            ' Returns immediately; the reply is delivered later through
            ' OnNearestPropertyOperationCompleted.
            Me.InvokeAsync("NearestProperty", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, Me.NearestPropertyOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for NearestProperty requests, run on the context captured when
        ''' NearestPropertyAsync was called.
        ''' </summary>
        Private Sub OnNearestPropertyOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome of the request, including any error, is
            ' silently discarded.
            If (Not (Me.NearestPropertyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel with the raw results, so a handler must check them
                ' before reading a result.
                RaiseEvent NearestPropertyCompleted(Me, New NearestPropertyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same eight inputs as NearestProperty, with the reply read as a DataSet under its own
        ''' SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestProperty_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function NearestProperty_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Packs the arguments in the same order as NearestProperty. Only the operation string
            ' differs, and it decides which return type the reply is deserialized as.
            Dim results() As Object = Me.Invoke("NearestProperty_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId})
            ' Whatever DataSet the reply describes is returned unchanged, with no tables or
            ' columns checked on this side.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndNearestProperty_DataSet, whose cast matches this operation's DataSet reply.
        ''' </summary>
        Public Function BeginNearestProperty_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestProperty_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any fault from the request, then casts the first reply slot to DataSet.
        ''' </summary>
        Public Function EndNearestProperty_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub NearestProperty_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestProperty_DataSetAsync(Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub NearestProperty_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate for this operation.
            If (Me.NearestProperty_DataSetOperationCompleted Is Nothing) Then
                Me.NearestProperty_DataSetOperationCompleted = AddressOf Me.OnNearestProperty_DataSetOperationCompleted
            End If
            ' The outcome is reported through NearestProperty_DataSetCompleted.
            Me.InvokeAsync("NearestProperty_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, AccountCode, LicenseKey, MachineId}, Me.NearestProperty_DataSetOperationCompleted, userState)
        End Sub

        Private Sub OnNearestProperty_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler listens.
            If (Not (Me.NearestProperty_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestProperty_DataSetCompleted(Me, New NearestProperty_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the coordinate lookups, this operation takes an Origin string and a Destinations
        ''' array. The array is written as one Destinations element holding a child element per
        ''' entry, and it sits inside the Nearest wrapper with the other arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Nearest", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Nearest(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' No values are checked on this side. Zero or negative Items, or an empty array, reach
            ' the serializer unchanged, and any rejection comes back as a SoapException. For three
            ' destinations and Items 2, the array is {Origin, the three-entry array, Units, 2,
            ' AccountCode, LicenseKey, MachineId}.
            Dim results() As Object = Me.Invoke("Nearest", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId})
            ' The first reply slot is cast to NearestResults, the same type the coordinate lookups
            ' return.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Begin form of Nearest, with the same seven-element array and the IAsyncResult handed
        ''' back for EndNearest.
        ''' </summary>
        Public Function BeginNearest(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Nearest", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for completion if needed. Faults raised during the request appear here rather than
        ''' in BeginNearest.
        ''' </summary>
        Public Function EndNearest(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub NearestAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestAsync(Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' userState is returned in NearestCompletedEventArgs and is the token that CancelAsync
        ''' takes for this request.
        ''' </summary>
        Public Overloads Sub NearestAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The delegate is created once and reused on every later call.
            If (Me.NearestOperationCompleted Is Nothing) Then
                Me.NearestOperationCompleted = AddressOf Me.OnNearestOperationCompleted
            End If
            ' Returns immediately; the reply is delivered through OnNearestOperationCompleted.
            Me.InvokeAsync("Nearest", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId}, Me.NearestOperationCompleted, userState)
        End Sub

        Private Sub OnNearestOperationCompleted(ByVal arg As Object)
            ' Raises NearestCompleted only when someone is subscribed at completion time.
            If (Not (Me.NearestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestCompleted(Me, New NearestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' DataSet-returning twin of Nearest with the same seven inputs, including the Destinations
        ''' array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Nearest_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Nearest_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The argument order must match Nearest_DataSet's parameters, because serialization
            ' follows that method's signature.
            Dim results() As Object = Me.Invoke("Nearest_DataSet", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId})
            ' Returns the deserialized DataSet as it arrives, without changing it.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndNearest_DataSet to receive the DataSet reply.
        ''' </summary>
        Public Function BeginNearest_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Nearest_DataSet", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows request errors, then casts the first reply slot to DataSet.
        ''' </summary>
        Public Function EndNearest_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub Nearest_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Nearest_DataSetAsync(Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub Nearest_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.Nearest_DataSetOperationCompleted Is Nothing) Then
                Me.Nearest_DataSetOperationCompleted = AddressOf Me.OnNearest_DataSetOperationCompleted
            End If
            ' The outcome arrives through Nearest_DataSetCompleted.
            Me.InvokeAsync("Nearest_DataSet", New Object() {Origin, Destinations, Units, Items, AccountCode, LicenseKey, MachineId}, Me.Nearest_DataSetOperationCompleted, userState)
        End Sub

        Private Sub OnNearest_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is subscribed.
            If (Not (Me.Nearest_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Nearest_DataSetCompleted(Me, New Nearest_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds Distance1 after Items. The XmlElement attribute renames it on the wire, so the
        ''' server receives an element called Distance while the Visual Basic parameter keeps the
        ''' name Distance1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Nearest2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Nearest2(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, <System.Xml.Serialization.XmlElementAttribute("Distance")> ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Distance1 sits at index 4, between Items and AccountCode, matching its declared
            ' position. Moving it in the array without moving the parameter would send each value
            ' under the wrong element name.
            Dim results() As Object = Me.Invoke("Nearest2", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId})
            ' Returns the same NearestResults type as Nearest, so the reply is handled the same
            ' way whether or not a Distance value was sent.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' The Begin and Async forms carry no XmlElement attribute on Distance1, yet still send it
        ''' as Distance. Serialization follows the attributed signature of Nearest2, which the
        ''' operation string names.
        ''' </summary>
        Public Function BeginNearest2(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Nearest2", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any request fault, then casts the first reply slot.
        ''' </summary>
        Public Function EndNearest2(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub Nearest2Async(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Nearest2Async(Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub Nearest2Async(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily creates and caches the completion delegate for Nearest2.
            If (Me.Nearest2OperationCompleted Is Nothing) Then
                Me.Nearest2OperationCompleted = AddressOf Me.OnNearest2OperationCompleted
            End If
            ' Uses the same eight-element order as the blocking form.
            Me.InvokeAsync("Nearest2", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, Me.Nearest2OperationCompleted, userState)
        End Sub

        Private Sub OnNearest2OperationCompleted(ByVal arg As Object)
            ' Raises Nearest2Completed only when a handler is attached.
            If (Not (Me.Nearest2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Nearest2Completed(Me, New Nearest2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same renaming of Distance1 to Distance as Nearest2. Here the reply is read as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Nearest2_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Nearest2_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, <System.Xml.Serialization.XmlElementAttribute("Distance")> ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Distance1 again sits at index 4, in the order of this method's own parameters.
            Dim results() As Object = Me.Invoke("Nearest2_DataSet", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet as it arrives, without changing it.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndNearest2_DataSet so that the cast matches this operation's DataSet reply.
        ''' </summary>
        Public Function BeginNearest2_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Nearest2_DataSet", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows request errors before unpacking the reply.
        ''' </summary>
        Public Function EndNearest2_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub Nearest2_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Nearest2_DataSetAsync(Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub Nearest2_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is cached after the first call.
            If (Me.Nearest2_DataSetOperationCompleted Is Nothing) Then
                Me.Nearest2_DataSetOperationCompleted = AddressOf Me.OnNearest2_DataSetOperationCompleted
            End If
            ' Returns immediately; the reply arrives through Nearest2_DataSetCompleted.
            Me.InvokeAsync("Nearest2_DataSet", New Object() {Origin, Destinations, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, Me.Nearest2_DataSetOperationCompleted, userState)
        End Sub

        Private Sub OnNearest2_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler is subscribed.
            If (Not (Me.Nearest2_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Nearest2_DataSetCompleted(Me, New Nearest2_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no destination list: Origin, Units and Items alone describe the search, so the
        ''' request carries six arguments instead of seven.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearest", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function StoredNearest(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' With no Destinations entry, Units moves up to index 1 and Items to index 2, and the
            ' array must keep that order.
            Dim results() As Object = Me.Invoke("StoredNearest", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId})
            ' Casts the reply to NearestResults, the same type the Nearest calls return.
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Begin form of StoredNearest; the returned IAsyncResult is passed later to
        ''' EndStoredNearest.
        ''' </summary>
        Public Function BeginStoredNearest(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StoredNearest", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any fault from the request here.
        ''' </summary>
        Public Function EndStoredNearest(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub StoredNearestAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StoredNearestAsync(Origin, Units, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back in StoredNearestCompletedEventArgs and lets CancelAsync target this
        ''' request.
        ''' </summary>
        Public Overloads Sub StoredNearestAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Creates the completion delegate only once.
            If (Me.StoredNearestOperationCompleted Is Nothing) Then
                Me.StoredNearestOperationCompleted = AddressOf Me.OnStoredNearestOperationCompleted
            End If
            ' Uses the same six-element order as the blocking form.
            Me.InvokeAsync("StoredNearest", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId}, Me.StoredNearestOperationCompleted, userState)
        End Sub

        Private Sub OnStoredNearestOperationCompleted(ByVal arg As Object)
            ' The outcome is discarded when no handler listens at completion time.
            If (Not (Me.StoredNearestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StoredNearestCompleted(Me, New StoredNearestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' DataSet-returning twin of StoredNearest with the same six inputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearest_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function StoredNearest_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Uses the same positional order as StoredNearest under a different operation string.
            Dim results() As Object = Me.Invoke("StoredNearest_DataSet", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet the reply describes.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndStoredNearest_DataSet to receive the DataSet reply.
        ''' </summary>
        Public Function BeginStoredNearest_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StoredNearest_DataSet", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows request errors, then casts the first reply slot to DataSet.
        ''' </summary>
        Public Function EndStoredNearest_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub StoredNearest_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StoredNearest_DataSetAsync(Origin, Units, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        Public Overloads Sub StoredNearest_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.StoredNearest_DataSetOperationCompleted Is Nothing) Then
                Me.StoredNearest_DataSetOperationCompleted = AddressOf Me.OnStoredNearest_DataSetOperationCompleted
            End If
            ' The outcome arrives through StoredNearest_DataSetCompleted.
            Me.InvokeAsync("StoredNearest_DataSet", New Object() {Origin, Units, Items, AccountCode, LicenseKey, MachineId}, Me.StoredNearest_DataSetOperationCompleted, userState)
        End Sub

        Private Sub OnStoredNearest_DataSetOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached.
            If (Not (Me.StoredNearest_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StoredNearest_DataSetCompleted(Me, New StoredNearest_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' StoredNearest with an added Distance1, which the XmlElement attribute sends on the wire
        ''' as an element named Distance.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearest2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function StoredNearest2(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, <System.Xml.Serialization.XmlElementAttribute("Distance")> ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Distance1 is at index 3 here, directly after Items, because no Destinations entry
            ' comes before it as it does in Nearest2.
            Dim results() As Object = Me.Invoke("StoredNearest2", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Begin form of StoredNearest2. It sends Distance1 as Distance through the attributed
        ''' StoredNearest2 signature.
        ''' </summary>
        Public Function BeginStoredNearest2(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StoredNearest2", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Rethrows any fault from the request, then casts the first reply slot to NearestResults.
        ''' </summary>
        Public Function EndStoredNearest2(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), NearestResults)
        End Function

        ''' <summary>
        ''' Forwards Nothing as the user state to the overload that takes one, so the completion
        ''' event's UserState is Nothing.
        ''' </summary>
        Public Overloads Sub StoredNearest2Async(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StoredNearest2Async(Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

    End Class

End Namespace
