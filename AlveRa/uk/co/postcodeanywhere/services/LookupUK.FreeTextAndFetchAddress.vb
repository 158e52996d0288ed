' Exposes the remote address lookup service's operations as methods of the LookupUK SOAP client
' proxy: free-text search, fetch by id, postcode-and-building lookup, DataSet variants and
' distance. Most operations come in three calling styles that share one path. The arguments are
' packed into an object array in declared order, the SoapHttpClientProtocol base class serializes
' them into a document/literal SOAP body in the PostcodeAnywhere2 namespace, and the first element
' of the deserialized reply is cast to the declared return type. The blocking form calls Invoke,
' and the Begin/End pair uses the IAsyncResult pattern, so its two halves must be used together on
' the same instance. The Async form uses the event-based pattern: it lazily stores one completion
' delegate per operation on the instance and raises the matching Completed event only when a
' handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services

    Partial Public Class LookupUK
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Finishes a Location_DataSet call started through BeginInvoke on this same proxy
        ''' instance. EndInvoke blocks until the reply arrives if it has not yet, and rethrows any
        ''' SOAP fault or transport error from the call, so the exception surfaces here rather than
        ''' at the Begin call.
        ''' </summary>
        Public Function EndLocation_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The reply array holds the return value at index 0, followed by any ByRef parameter
            ' values. A Nothing element passes through as Nothing, while any other object that is
            ' not a DataSet makes CType throw InvalidCastException.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the Completed handler gets Nothing back as UserState and
        ''' cannot tell overlapping Location_DataSet calls apart by state.
        ''' </summary>
        Public Overloads Sub Location_DataSetAsync(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.Location_DataSetAsync(Id, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' Returns at once. The DataSet, the error or the cancellation arrives later through the
        ''' Location_DataSetCompleted event, and userState is handed back in the event arguments so
        ''' the caller can match each reply to its request.
        ''' </summary>
        Public Overloads Sub Location_DataSetAsync(ByVal Id As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is created on the first call and kept in the field, so later
            ' calls reuse one delegate instead of allocating a new one each time.
            If (Me.Location_DataSetOperationCompleted Is Nothing) Then
                Me.Location_DataSetOperationCompleted = AddressOf Me.OnLocation_DataSetOperationCompleted
            End If
            ' InvokeAsync captures the current synchronization context, so the completion
            ' callback, and with it the event, runs on the starting thread's context, for example
            ' the UI thread in a Windows Forms app. The operation name must match a proxy method
            ' carrying the SOAP attributes, because the base class looks up the operation's
            ' metadata by that name.
            Me.InvokeAsync("Location_DataSet", New Object() {Id, AccountCode, LicenseKey, MachineId}, Me.Location_DataSetOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when the asynchronous call finishes. Its argument is the InvokeCompletedEventArgs
        ''' built by the base class, which carries the deserialized Results array, any Error, the
        ''' Cancelled flag and the original userState.
        ''' </summary>
        Private Sub OnLocation_DataSetOperationCompleted(ByVal arg As Object)
            ' Location_DataSetCompletedEvent is the backing delegate that Visual Basic generates
            ' for the Location_DataSetCompleted event. It is Nothing when no handler is attached,
            ' and in that case the outcome, including any error, is dropped without notice.
            If (Not (Me.Location_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is forwarded rather than an extracted value, together
                ' with Error, Cancelled and UserState in that order.
                RaiseEvent Location_DataSetCompleted(Me, New Location_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The first argument becomes the SOAPAction header. Literal use with Wrapped style sends a
        ''' ByFreeText element in the PostcodeAnywhere2 namespace, with child elements FreeText,
        ''' AccountCode, LicenseKey and MachineId. Renaming a parameter therefore changes the XML
        ''' the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByFreeText", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ByFreeText(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Blocks the calling thread until the reply arrives or the proxy's Timeout elapses. A
            ' SOAP fault surfaces as SoapException and a network failure as WebException. The base
            ' class pairs values with parameters by position, so the array order must follow the
            ' declared parameter order.
            Dim results() As Object = Me.Invoke("ByFreeText", New Object() {FreeText, AccountCode, LicenseKey, MachineId})
            ' ByFreeText declares no ByRef parameters, so the reply array has one element, the
            ' InterimResults value at index 0.
            Return CType(results(0), InterimResults)
        End Function

        ''' <summary>
        ''' Sends the same four-element request without blocking, and the callback runs once the
        ''' reply arrives. The returned IAsyncResult must be passed to EndByFreeText on this same
        ''' instance to obtain the result or its exception.
        ''' </summary>
        Public Function BeginByFreeText(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByFreeText", New Object() {FreeText, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Waits for the BeginByFreeText call to complete if it has not yet. Errors raised during
        ''' the call are rethrown here, not at the Begin call.
        ''' </summary>
        Public Function EndByFreeText(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), InterimResults)
        End Function

        ''' <summary>
        ''' With Nothing as userState, ByFreeTextCompleted handlers get Nothing back and must tell
        ''' calls apart some other way.
        ''' </summary>
        Public Overloads Sub ByFreeTextAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByFreeTextAsync(FreeText, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The InterimResults reply arrives through the ByFreeTextCompleted event, so a handler
        ''' must be attached before the call completes or the reply is discarded.
        ''' </summary>
        Public Overloads Sub ByFreeTextAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByFreeTextOperationCompleted Is Nothing) Then
                Me.ByFreeTextOperationCompleted = AddressOf Me.OnByFreeTextOperationCompleted
            End If
            ' Completion is routed through the cached ByFreeTextOperationCompleted delegate, which
            ' dispatches to OnByFreeTextOperationCompleted below.
            Me.InvokeAsync("ByFreeText", New Object() {FreeText, AccountCode, LicenseKey, MachineId}, Me.ByFreeTextOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The cast in this handler relies on InvokeAsync passing InvokeCompletedEventArgs to
        ''' callbacks registered through it.
        ''' </summary>
        Private Sub OnByFreeTextOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, a failed or cancelled free-text call leaves no trace.
            If (Not (Me.ByFreeTextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByFreeTextCompleted(Me, New ByFreeTextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same four request elements as ByFreeText, but under its own SOAPAction, and the reply is
        ''' deserialized into a System.Data.DataSet instead of an InterimResults object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByFreeText_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ByFreeText_DataSet(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' ByFreeText_DataSet(text, code, key, id) sends a four-element array, with FreeText at
            ' index 0 and MachineId at index 3.
            Dim results() As Object = Me.Invoke("ByFreeText_DataSet", New Object() {FreeText, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' The IAsyncResult must go back to EndByFreeText_DataSet, because only that method casts
        ''' the reply to DataSet.
        ''' </summary>
        Public Function BeginByFreeText_DataSet(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByFreeText_DataSet", New Object() {FreeText, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndInvoke rethrows failures from the call, and the cast follows the same rule as the
        ''' synchronous form.
        ''' </summary>
        Public Function EndByFreeText_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Nothing becomes the UserState seen by ByFreeText_DataSetCompleted handlers.
        ''' </summary>
        Public Overloads Sub ByFreeText_DataSetAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByFreeText_DataSetAsync(FreeText, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' Uses a delegate field separate from the one for ByFreeText, so completions of the two
        ''' operations raise their own events.
        ''' </summary>
        Public Overloads Sub ByFreeText_DataSetAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByFreeText_DataSetOperationCompleted Is Nothing) Then
                Me.ByFreeText_DataSetOperationCompleted = AddressOf Me.OnByFreeText_DataSetOperationCompleted
            End If
            Me.InvokeAsync("ByFreeText_DataSet", New Object() {FreeText, AccountCode, LicenseKey, MachineId}, Me.ByFreeText_DataSetOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' With no ByFreeText_DataSetCompleted handler attached, the DataSet reply is discarded.
        ''' </summary>
        Private Sub OnByFreeText_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByFreeText_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByFreeText_DataSetCompleted(Me, New ByFreeText_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds Language and ContentType as enum values in the fifth and sixth positions. The XML
        ''' serializer writes them as enum values, so the server must recognise each value sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByFreeText_Combined", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ByFreeText_Combined(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType) As CombinedResults
            ' The request array has six elements: FreeText at 0, the three credentials at 1 to 3,
            ' Language at 4 and ContentType at 5. Swapping Language and ContentType here would
            ' mismatch them against the declared parameters.
            Dim results() As Object = Me.Invoke("ByFreeText_Combined", New Object() {FreeText, AccountCode, LicenseKey, MachineId, Language, ContentType})
            ' The CombinedResults value is the only element of the reply array.
            Return CType(results(0), CombinedResults)
        End Function

        ''' <summary>
        ''' The callback and asyncState follow the six request values and are not sent to the
        ''' server.
        ''' </summary>
        Public Function BeginByFreeText_Combined(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByFreeText_Combined", New Object() {FreeText, AccountCode, LicenseKey, MachineId, Language, ContentType}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the CombinedResults, or rethrows the call's SOAP or transport error.
        ''' </summary>
        Public Function EndByFreeText_Combined(ByVal asyncResult As System.IAsyncResult) As CombinedResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), CombinedResults)
        End Function

        ''' <summary>
        ''' Forwards both enum values unchanged, with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ByFreeText_CombinedAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType)
            Me.ByFreeText_CombinedAsync(FreeText, AccountCode, LicenseKey, MachineId, Language, ContentType, Nothing)
        End Sub

        ''' <summary>
        ''' The result arrives through ByFreeText_CombinedCompleted, on the synchronization context
        ''' that was current when this method was called.
        ''' </summary>
        Public Overloads Sub ByFreeText_CombinedAsync(ByVal FreeText As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal userState As Object)
            If (Me.ByFreeText_CombinedOperationCompleted Is Nothing) Then
                Me.ByFreeText_CombinedOperationCompleted = AddressOf Me.OnByFreeText_CombinedOperationCompleted
            End If
            ' The operation name must match the method that carries the ByFreeText_Combined SOAP
            ' attribute, or the metadata lookup in the base class fails.
            Me.InvokeAsync("ByFreeText_Combined", New Object() {FreeText, AccountCode, LicenseKey, MachineId, Language, ContentType}, Me.ByFreeText_CombinedOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ByFreeText_CombinedCompleted only when a handler is attached, and passes the raw
        ''' Results array through.
        ''' </summary>
        Private Sub OnByFreeText_CombinedOperationCompleted(ByVal arg As Object)
            If (Not (Me.ByFreeText_CombinedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ByFreeText_CombinedCompleted(Me, New ByFreeText_CombinedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes Language and ContentType as plain strings rather than enums, so any text is sent
        ''' to the server unchecked. Id comes first and the credentials last, unlike the free-text
        ''' methods, where the credentials follow the search text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FetchAddress_Simple", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchAddress_Simple(ByVal Id As String, ByVal Language As String, ByVal ContentType As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As AddressResults
            ' Order here is Id, Language, ContentType, AccountCode, LicenseKey, MachineId, so Id
            ' sits at index 0 and MachineId at index 5.
            Dim results() As Object = Me.Invoke("FetchAddress_Simple", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Starts the string-typed fetch without blocking. Pair it with EndFetchAddress_Simple on
        ''' this same instance.
        ''' </summary>
        Public Function BeginFetchAddress_Simple(ByVal Id As String, ByVal Language As String, ByVal ContentType As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FetchAddress_Simple", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the AddressResults, or rethrows the error raised during the call.
        ''' </summary>
        Public Function EndFetchAddress_Simple(ByVal asyncResult As System.IAsyncResult) As AddressResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Keeps the string-typed Language and ContentType, with Nothing as userState.
        ''' </summary>
        Public Overloads Sub FetchAddress_SimpleAsync(ByVal Id As String, ByVal Language As String, ByVal ContentType As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.FetchAddress_SimpleAsync(Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The result arrives through FetchAddress_SimpleCompleted, whose arguments carry the
        ''' Results array and any Error.
        ''' </summary>
        Public Overloads Sub FetchAddress_SimpleAsync(ByVal Id As String, ByVal Language As String, ByVal ContentType As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.FetchAddress_SimpleOperationCompleted Is Nothing) Then
                Me.FetchAddress_SimpleOperationCompleted = AddressOf Me.OnFetchAddress_SimpleOperationCompleted
            End If
            Me.InvokeAsync("FetchAddress_Simple", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.FetchAddress_SimpleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Drops the outcome when FetchAddress_SimpleCompleted has no handler attached.
        ''' </summary>
        Private Sub OnFetchAddress_SimpleOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchAddress_SimpleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchAddress_SimpleCompleted(Me, New FetchAddress_SimpleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same element order and AddressResults reply as FetchAddress_Simple, but Language and
        ''' ContentType are enums, so only declared values can be passed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FetchAddress", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchAddress(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As AddressResults
            ' Six elements, with the enums at indexes 1 and 2 between Id and the credentials.
            Dim results() As Object = Me.Invoke("FetchAddress", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' The IAsyncResult must be ended with EndFetchAddress on this same instance.
        ''' </summary>
        Public Function BeginFetchAddress(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FetchAddress", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Blocks until the call started by BeginFetchAddress completes, then returns index 0 of
        ''' the reply.
        ''' </summary>
        Public Function EndFetchAddress(ByVal asyncResult As System.IAsyncResult) As AddressResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Nothing as userState means the FetchAddressCompleted handler cannot tell overlapping
        ''' fetches apart by state.
        ''' </summary>
        Public Overloads Sub FetchAddressAsync(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.FetchAddressAsync(Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The completion delegate is cached in FetchAddressOperationCompleted on first use and
        ''' reused on later calls.
        ''' </summary>
        Public Overloads Sub FetchAddressAsync(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.FetchAddressOperationCompleted Is Nothing) Then
                Me.FetchAddressOperationCompleted = AddressOf Me.OnFetchAddressOperationCompleted
            End If
            Me.InvokeAsync("FetchAddress", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.FetchAddressOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the base-class arguments in FetchAddressCompletedEventArgs when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnFetchAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchAddressCompleted(Me, New FetchAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Extends FetchAddress with an Options string sent as a seventh element after the
        ''' credentials. The text is passed through untouched and is not interpreted here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FetchAddress2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchAddress2(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String) As AddressResults
            ' Options sits at index 6. For example, FetchAddress2(id, lang, type, code, key,
            ' machine, opts) yields a seven-element array whose last element is opts.
            Dim results() As Object = Me.Invoke("FetchAddress2", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options})
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' The callback and asyncState follow the seven request values and are not sent to the
        ''' server.
        ''' </summary>
        Public Function BeginFetchAddress2(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FetchAddress2", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the AddressResults from index 0, or rethrows the call's error.
        ''' </summary>
        Public Function EndFetchAddress2(ByVal asyncResult As System.IAsyncResult) As AddressResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Forwards Options unchanged, with Nothing as userState.
        ''' </summary>
        Public Overloads Sub FetchAddress2Async(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String)
            Me.FetchAddress2Async(Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options, Nothing)
        End Sub

        ''' <summary>
        ''' The result arrives through FetchAddress2Completed, which uses its own delegate field
        ''' separate from the one for FetchAddress.
        ''' </summary>
        Public Overloads Sub FetchAddress2Async(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal userState As Object)
            If (Me.FetchAddress2OperationCompleted Is Nothing) Then
                Me.FetchAddress2OperationCompleted = AddressOf Me.OnFetchAddress2OperationCompleted
            End If
            Me.InvokeAsync("FetchAddress2", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, Me.FetchAddress2OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The outcome is discarded when FetchAddress2Completed has no handler.
        ''' </summary>
        Private Sub OnFetchAddress2OperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchAddress2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchAddress2Completed(Me, New FetchAddress2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Looks up by Postcode and Building instead of an Id. Options is the last of eight request
        ''' elements, at index 7.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FastAddress2", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FastAddress2(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String) As AddressResults
            ' Postcode at 0, Building at 1, enums at 2 and 3, credentials at 4 to 6, Options at 7.
            Dim results() As Object = Me.Invoke("FastAddress2", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options})
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Starts the eight-value lookup without blocking. Pair it with EndFastAddress2.
        ''' </summary>
        Public Function BeginFastAddress2(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FastAddress2", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Blocks until BeginFastAddress2's call completes, then returns the AddressResults.
        ''' </summary>
        Public Function EndFastAddress2(ByVal asyncResult As System.IAsyncResult) As AddressResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub FastAddress2Async(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String)
            Me.FastAddress2Async(Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options, Nothing)
        End Sub

        ''' <summary>
        ''' The result arrives through FastAddress2Completed.
        ''' </summary>
        Public Overloads Sub FastAddress2Async(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal Options As String, ByVal userState As Object)
            If (Me.FastAddress2OperationCompleted Is Nothing) Then
                Me.FastAddress2OperationCompleted = AddressOf Me.OnFastAddress2OperationCompleted
            End If
            Me.InvokeAsync("FastAddress2", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Options}, Me.FastAddress2OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises FastAddress2Completed only when it has a handler.
        ''' </summary>
        Private Sub OnFastAddress2OperationCompleted(ByVal arg As Object)
            If (Not (Me.FastAddress2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FastAddress2Completed(Me, New FastAddress2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same lookup as FastAddress2 without Options, so the request array has seven elements,
        ''' ending with MachineId at index 6.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FastAddress", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FastAddress(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As AddressResults
            ' Element positions match FastAddress2 up to MachineId. Adding a value here would
            ' shift nothing before it, but it must match a declared parameter.
            Dim results() As Object = Me.Invoke("FastAddress", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Pair with EndFastAddress on the same instance.
        ''' </summary>
        Public Function BeginFastAddress(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FastAddress", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns the AddressResults, or rethrows the call's SOAP or transport error.
        ''' </summary>
        Public Function EndFastAddress(ByVal asyncResult As System.IAsyncResult) As AddressResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), AddressResults)
        End Function

        ''' <summary>
        ''' Nothing becomes the UserState seen by FastAddressCompleted handlers.
        ''' </summary>
        Public Overloads Sub FastAddressAsync(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.FastAddressAsync(Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own cached completion delegate, separate from the one for FastAddress2.
        ''' </summary>
        Public Overloads Sub FastAddressAsync(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.FastAddressOperationCompleted Is Nothing) Then
                Me.FastAddressOperationCompleted = AddressOf Me.OnFastAddressOperationCompleted
            End If
            Me.InvokeAsync("FastAddress", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.FastAddressOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Drops the outcome when FastAddressCompleted has no handler.
        ''' </summary>
        Private Sub OnFastAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.FastAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FastAddressCompleted(Me, New FastAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same six values as FetchAddress, but the reply is deserialized as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FetchAddress_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FetchAddress_DataSet(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Id at index 0, enums at 1 and 2, credentials at 3 to 5.
            Dim results() As Object = Me.Invoke("FetchAddress_DataSet", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndFetchAddress_DataSet, which is the method that casts the reply to DataSet.
        ''' </summary>
        Public Function BeginFetchAddress_DataSet(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FetchAddress_DataSet", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' A Nothing reply element is returned as Nothing rather than raising an error.
        ''' </summary>
        Public Function EndFetchAddress_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub FetchAddress_DataSetAsync(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.FetchAddress_DataSetAsync(Id, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The DataSet arrives through FetchAddress_DataSetCompleted.
        ''' </summary>
        Public Overloads Sub FetchAddress_DataSetAsync(ByVal Id As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.FetchAddress_DataSetOperationCompleted Is Nothing) Then
                Me.FetchAddress_DataSetOperationCompleted = AddressOf Me.OnFetchAddress_DataSetOperationCompleted
            End If
            Me.InvokeAsync("FetchAddress_DataSet", New Object() {Id, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.FetchAddress_DataSetOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises the event only when a handler is attached.
        ''' </summary>
        Private Sub OnFetchAddress_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.FetchAddress_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FetchAddress_DataSetCompleted(Me, New FetchAddress_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same seven values as FastAddress, but the reply is deserialized as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/FastAddress_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function FastAddress_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Postcode at 0, Building at 1, enums at 2 and 3, credentials at 4 to 6.
            Dim results() As Object = Me.Invoke("FastAddress_DataSet", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Pair with EndFastAddress_DataSet on the same instance.
        ''' </summary>
        Public Function BeginFastAddress_DataSet(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FastAddress_DataSet", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Returns index 0 as a DataSet, or rethrows the call's error.
        ''' </summary>
        Public Function EndFastAddress_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Nothing becomes the UserState seen by FastAddress_DataSetCompleted handlers.
        ''' </summary>
        Public Overloads Sub FastAddress_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.FastAddress_DataSetAsync(Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own cached delegate, so its completion raises FastAddress_DataSetCompleted and
        ''' no other event.
        ''' </summary>
        Public Overloads Sub FastAddress_DataSetAsync(ByVal Postcode As String, ByVal Building As String, ByVal Language As enLanguage, ByVal ContentType As enContentType, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.FastAddress_DataSetOperationCompleted Is Nothing) Then
                Me.FastAddress_DataSetOperationCompleted = AddressOf Me.OnFastAddress_DataSetOperationCompleted
            End If
            Me.InvokeAsync("FastAddress_DataSet", New Object() {Postcode, Building, Language, ContentType, AccountCode, LicenseKey, MachineId}, Me.FastAddress_DataSetOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Discards the DataSet when no handler is attached.
        ''' </summary>
        Private Sub OnFastAddress_DataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.FastAddress_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FastAddress_DataSetCompleted(Me, New FastAddress_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends Origin and Destination ahead of the three credentials, and reads a plain Double
        ''' back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Distance", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Distance(ByVal Origin As String, ByVal Destination As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As Double
            Dim results() As Object = Me.Invoke("Distance", New Object() {Origin, Destination, AccountCode, LicenseKey, MachineId})
            ' Index 0 is converted to Double. A Nothing element would become 0 under Visual Basic
            ' conversion rules rather than throw, so zero cannot be told apart from an empty
            ' return element.
            Return CType(results(0), Double)
        End Function

        ''' <summary>
        ''' Starts the distance request without blocking. Pair it with EndDistance on this same
        ''' instance.
        ''' </summary>
        Public Function BeginDistance(ByVal Origin As String, ByVal Destination As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Distance", New Object() {Origin, Destination, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Blocks until BeginDistance's call completes, and rethrows any failure from it.
        ''' </summary>
        Public Function EndDistance(ByVal asyncResult As System.IAsyncResult) As Double
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Uses the same Double conversion as the synchronous form, so a Nothing element reads
            ' as 0.
            Return CType(results(0), Double)
        End Function

        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub DistanceAsync(ByVal Origin As String, ByVal Destination As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.DistanceAsync(Origin, Destination, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub

        ''' <summary>
        ''' The Double reply arrives later in the completion arguments' Results array at index 0,
        ''' not as a return value.
        ''' </summary>
        Public Overloads Sub DistanceAsync(ByVal Origin As String, ByVal Destination As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is created once and reused by later calls on this instance.
            If (Me.DistanceOperationCompleted Is Nothing) Then
                Me.DistanceOperationCompleted = AddressOf Me.OnDistanceOperationCompleted
            End If
            ' The five request values keep the same order as in Distance and BeginDistance, so all
            ' three styles send the same request body.
            Me.InvokeAsync("Distance", New Object() {Origin, Destination, AccountCode, LicenseKey, MachineId}, Me.DistanceOperationCompleted, userState)
        End Sub

    End Class

End Namespace
