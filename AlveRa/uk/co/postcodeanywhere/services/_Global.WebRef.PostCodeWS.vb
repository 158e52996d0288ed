' Client-side SOAP proxy for a UK lookup web service, plus the XML-serializable types its replies
' are read into. Each remote operation is reached through some mix of a blocking call, a Begin/End
' pair and an Async method with a Completed event. All of these pass the same ordered argument
' array and operation name to the SoapHttpClientProtocol Invoke, BeginInvoke or InvokeAsync
' machinery. Each Async method creates its completion delegate once and then reuses it, and the
' matching handler raises the Completed event only when a handler is attached. The result classes
' pair an error flag, number and message with an array of result rows, and the XmlSerializer fills
' them from the reply.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace uk.co.postcodeanywhere.services

	Partial Public Class LookupUK
		Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

		''' <summary>
		''' Starts StoredNearest2 without blocking. The answer arrives through the
		''' StoredNearest2Completed event, not as a return value, and userState comes back in the
		''' event args so a caller can tell overlapping requests apart.
		''' </summary>
		Public Overloads Sub StoredNearest2Async(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			' The completion delegate is created only on the first call and cached for every later
			' one. It must exist before InvokeAsync runs, because it is the routine the base class
			' calls when the reply or an error arrives.
			If (Me.StoredNearest2OperationCompleted Is Nothing) Then
				Me.StoredNearest2OperationCompleted = AddressOf Me.OnStoredNearest2OperationCompleted
			End If
			' The argument order must match the order the service declares, since the base class
			' maps array positions onto request elements. The completion callback is posted back
			' to the synchronization context that was current when this call started, for example
			' a UI thread.
			Me.InvokeAsync("StoredNearest2", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, Me.StoredNearest2OperationCompleted, userState)
		End Sub

		''' <summary>
		''' The base class hands over its InvokeCompletedEventArgs typed as Object. This handler
		''' converts it into the operation-specific args class that subscribers receive.
		''' </summary>
		Private Sub OnStoredNearest2OperationCompleted(ByVal arg As Object)
			' StoredNearest2CompletedEvent is the backing field Visual Basic generates for the
			' event. When it is Nothing nobody has subscribed, so no args are built and the
			' outcome of the call is dropped.
			If (Not (Me.StoredNearest2CompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				' Results, Error, Cancelled and UserState pass through unchanged. A failed or
				' cancelled call therefore still raises the event, and subscribers must check
				' Error and Cancelled before reading the result.
				RaiseEvent StoredNearest2Completed(Me, New StoredNearest2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Blocking DataSet form of StoredNearest2. Document/literal wrapped style sends the seven
		''' arguments as child elements of one request element in the PostcodeAnywhere2 namespace.
		''' XmlElementAttribute renames Distance1 to Distance on the wire. The Begin and Async
		''' variants pass the same operation name, so the base class applies this method's mapping
		''' to them as well.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearest2_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function StoredNearest2_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, <System.Xml.Serialization.XmlElementAttribute("Distance")> ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
			' Invoke sends the request and waits for the reply on the calling thread. A SOAP fault
			' returned by the service is thrown here as an exception rather than returned.
			Dim results() As Object = Me.Invoke("StoredNearest2_DataSet", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId})
			' Element 0 of the array Invoke returns is the operation's return value. CType throws
			' InvalidCastException if the deserialized object is not a DataSet.
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' Begin half of the IAsyncResult pattern. The callback runs when the reply arrives, and
		''' asyncState is exposed on the returned IAsyncResult. Each Begin call must be paired with
		''' EndStoredNearest2_DataSet using the same IAsyncResult to obtain the data.
		''' </summary>
		Public Function BeginStoredNearest2_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("StoredNearest2_DataSet", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		Public Function EndStoredNearest2_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
			' EndInvoke waits if the call is still running and rethrows any exception raised
			' during it, so transport and SOAP errors surface here rather than in the Begin call.
			Dim results() As Object = Me.EndInvoke(asyncResult)
			' Same unpacking as the blocking form: the first out value is cast to DataSet.
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' Overload that passes Nothing as userState, so its Completed event carries no token to
		''' tell this request apart from others started the same way.
		''' </summary>
		Public Overloads Sub StoredNearest2_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.StoredNearest2_DataSetAsync(Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based form of StoredNearest2_DataSet. It follows the same route as
		''' StoredNearest2Async but uses its own delegate field and raises its own Completed event.
		''' </summary>
		Public Overloads Sub StoredNearest2_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			' Lazily creates the delegate so that every call through this method shares one
			' instance.
			If (Me.StoredNearest2_DataSetOperationCompleted Is Nothing) Then
				Me.StoredNearest2_DataSetOperationCompleted = AddressOf Me.OnStoredNearest2_DataSetOperationCompleted
			End If
			' The operation name here must match the blocking method's name, because the base
			' class looks up the serialization metadata by that name.
			Me.InvokeAsync("StoredNearest2_DataSet", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, Me.StoredNearest2_DataSetOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Turns the generic completion data into StoredNearest2_DataSetCompletedEventArgs for
		''' subscribers.
		''' </summary>
		Private Sub OnStoredNearest2_DataSetOperationCompleted(ByVal arg As Object)
			' Skips raising the event when no handler is attached.
			If (Not (Me.StoredNearest2_DataSetCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				' A failed call still reaches subscribers, with the exception placed in Error
				' instead of being thrown.
				RaiseEvent StoredNearest2_DataSetCompleted(Me, New StoredNearest2_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Blocking StoredNearest3 call. It takes the same seven ordered arguments as
		''' StoredNearest2_DataSet, but the reply is deserialized into a typed NearestResults2
		''' object instead of a DataSet. Distance1 again travels as the Distance element.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearest3", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function StoredNearest3(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, <System.Xml.Serialization.XmlElementAttribute("Distance")> ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults2
			' The argument array is built in the declared order; swapping entries would send
			' values under the wrong element names.
			Dim results() As Object = Me.Invoke("StoredNearest3", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId})
			' The typed reply can report a service-side failure through its IsError, ErrorNumber
			' and ErrorMessage fields while still being returned normally, so callers must inspect
			' it.
			Return CType(results(0), NearestResults2)
		End Function

		''' <summary>
		''' Starts StoredNearest3 on the IAsyncResult pattern. Finish it with EndStoredNearest3,
		''' passing the returned IAsyncResult.
		''' </summary>
		Public Function BeginStoredNearest3(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("StoredNearest3", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Collects the StoredNearest3 reply, waiting if needed and rethrowing any error from the
		''' call.
		''' </summary>
		Public Function EndStoredNearest3(ByVal asyncResult As System.IAsyncResult) As NearestResults2
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), NearestResults2)
		End Function

		''' <summary>
		''' Overload with no userState; the Completed event will report Nothing as its state.
		''' </summary>
		Public Overloads Sub StoredNearest3Async(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.StoredNearest3Async(Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based StoredNearest3. The completion delegate is created once and reused, and the
		''' reply is delivered through StoredNearest3Completed.
		''' </summary>
		Public Overloads Sub StoredNearest3Async(ByVal Origin As String, ByVal Units As enUnitType, ByVal Items As Integer, ByVal Distance1 As enDistance, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.StoredNearest3OperationCompleted Is Nothing) Then
				Me.StoredNearest3OperationCompleted = AddressOf Me.OnStoredNearest3OperationCompleted
			End If
			' Uses the same operation name and argument order as the blocking StoredNearest3 call,
			' which keeps the request on the wire identical.
			Me.InvokeAsync("StoredNearest3", New Object() {Origin, Units, Items, Distance1, AccountCode, LicenseKey, MachineId}, Me.StoredNearest3OperationCompleted, userState)
		End Sub

		''' <summary>
		''' Adapts the base class's completion data into StoredNearest3CompletedEventArgs.
		''' </summary>
		Private Sub OnStoredNearest3OperationCompleted(ByVal arg As Object)
			' Without a subscriber the completed result is discarded.
			If (Not (Me.StoredNearest3CompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent StoredNearest3Completed(Me, New StoredNearest3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Blocking NearestRadial call with eight arguments: Origin, then a Destinations string
		''' array, then Units, Radius and Items, then the three account values. Destinations is
		''' serialized as a nested array element. The reply is deserialized into NearestResults.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestRadial", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function NearestRadial(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
			' The Destinations array object is placed into the argument list as it is; Radius and
			' Items stay plain integers in second and third place after it.
			Dim results() As Object = Me.Invoke("NearestRadial", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId})
			' Casts the first returned value to NearestResults, the typed reply for this
			' operation.
			Return CType(results(0), NearestResults)
		End Function

		''' <summary>
		''' Begin form of NearestRadial. It sends the same eight-value array, and EndNearestRadial
		''' must later be called with the returned IAsyncResult.
		''' </summary>
		Public Function BeginNearestRadial(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("NearestRadial", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Waits for and unpacks the NearestRadial reply; exceptions raised during the call are
		''' rethrown here.
		''' </summary>
		Public Function EndNearestRadial(ByVal asyncResult As System.IAsyncResult) As NearestResults
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), NearestResults)
		End Function

		''' <summary>
		''' Forwards to the full overload with a Nothing userState.
		''' </summary>
		Public Overloads Sub NearestRadialAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.NearestRadialAsync(Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based NearestRadial. It caches its own completion delegate separately from the
		''' other operations so each Completed event stays tied to its own operation.
		''' </summary>
		Public Overloads Sub NearestRadialAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.NearestRadialOperationCompleted Is Nothing) Then
				Me.NearestRadialOperationCompleted = AddressOf Me.OnNearestRadialOperationCompleted
			End If
			' The same eight values in the same order as the blocking call, since the request is
			' built from position.
			Me.InvokeAsync("NearestRadial", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestRadialOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Raises NearestRadialCompleted with the reply, error, cancel flag and caller state copied
		''' from the base class args.
		''' </summary>
		Private Sub OnNearestRadialOperationCompleted(ByVal arg As Object)
			' Skips the work when NearestRadialCompleted has no handlers.
			If (Not (Me.NearestRadialCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent NearestRadialCompleted(Me, New NearestRadialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' DataSet variant of NearestRadial. The inputs and their order are identical, only the
		''' operation name and the reply type differ.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestRadial_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function NearestRadial_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
			' Uses the operation name NearestRadial_DataSet, which selects this method's
			' attributes and return type for deserialization.
			Dim results() As Object = Me.Invoke("NearestRadial_DataSet", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId})
			' Expects a DataSet as the first returned value.
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' Begin form of NearestRadial_DataSet; pair it with EndNearestRadial_DataSet.
		''' </summary>
		Public Function BeginNearestRadial_DataSet(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("NearestRadial_DataSet", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Unpacks the DataSet reply after waiting for completion.
		''' </summary>
		Public Function EndNearestRadial_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' No-state overload of NearestRadial_DataSetAsync.
		''' </summary>
		Public Overloads Sub NearestRadial_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.NearestRadial_DataSetAsync(Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based NearestRadial_DataSet, reported through NearestRadial_DataSetCompleted.
		''' </summary>
		Public Overloads Sub NearestRadial_DataSetAsync(ByVal Origin As String, ByVal Destinations() As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.NearestRadial_DataSetOperationCompleted Is Nothing) Then
				Me.NearestRadial_DataSetOperationCompleted = AddressOf Me.OnNearestRadial_DataSetOperationCompleted
			End If
			' Passes the cached delegate so completion comes back to
			' OnNearestRadial_DataSetOperationCompleted.
			Me.InvokeAsync("NearestRadial_DataSet", New Object() {Origin, Destinations, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestRadial_DataSetOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Wraps the completion data in NearestRadial_DataSetCompletedEventArgs.
		''' </summary>
		Private Sub OnNearestRadial_DataSetOperationCompleted(ByVal arg As Object)
			If (Not (Me.NearestRadial_DataSetCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent NearestRadial_DataSetCompleted(Me, New NearestRadial_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Blocking StoredNearestRadial call. It drops Destinations and sends seven arguments:
		''' Origin, Units, Radius, Items and the three account values. The reply is deserialized
		''' into NearestResults, the same type NearestRadial returns.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearestRadial", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function StoredNearestRadial(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
			' Radius comes before Items here, unlike the StoredNearest operations, which send
			' Items followed by Distance.
			Dim results() As Object = Me.Invoke("StoredNearestRadial", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId})
			' First returned value cast to NearestResults.
			Return CType(results(0), NearestResults)
		End Function

		''' <summary>
		''' Begin form of StoredNearestRadial; EndStoredNearestRadial completes it.
		''' </summary>
		Public Function BeginStoredNearestRadial(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("StoredNearestRadial", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Waits for and returns the StoredNearestRadial reply, rethrowing any call error.
		''' </summary>
		Public Function EndStoredNearestRadial(ByVal asyncResult As System.IAsyncResult) As NearestResults
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), NearestResults)
		End Function

		''' <summary>
		''' No-state overload of StoredNearestRadialAsync.
		''' </summary>
		Public Overloads Sub StoredNearestRadialAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.StoredNearestRadialAsync(Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based StoredNearestRadial with its own cached delegate and Completed event.
		''' </summary>
		Public Overloads Sub StoredNearestRadialAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.StoredNearestRadialOperationCompleted Is Nothing) Then
				Me.StoredNearestRadialOperationCompleted = AddressOf Me.OnStoredNearestRadialOperationCompleted
			End If
			' The argument order is the same as the blocking StoredNearestRadial call.
			Me.InvokeAsync("StoredNearestRadial", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.StoredNearestRadialOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Converts completion data for StoredNearestRadialCompleted subscribers.
		''' </summary>
		Private Sub OnStoredNearestRadialOperationCompleted(ByVal arg As Object)
			If (Not (Me.StoredNearestRadialCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent StoredNearestRadialCompleted(Me, New StoredNearestRadialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' DataSet variant of StoredNearestRadial, with the same seven inputs in the same order.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StoredNearestRadial_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function StoredNearestRadial_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
			' The operation name selects the DataSet-returning metadata.
			Dim results() As Object = Me.Invoke("StoredNearestRadial_DataSet", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId})
			' Casts the reply to DataSet.
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' Begin form; complete it with EndStoredNearestRadial_DataSet.
		''' </summary>
		Public Function BeginStoredNearestRadial_DataSet(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("StoredNearestRadial_DataSet", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Collects the DataSet reply.
		''' </summary>
		Public Function EndStoredNearestRadial_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), System.Data.DataSet)
		End Function

		''' <summary>
		''' No-state overload of StoredNearestRadial_DataSetAsync.
		''' </summary>
		Public Overloads Sub StoredNearestRadial_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.StoredNearestRadial_DataSetAsync(Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based StoredNearestRadial_DataSet, reported through
		''' StoredNearestRadial_DataSetCompleted.
		''' </summary>
		Public Overloads Sub StoredNearestRadial_DataSetAsync(ByVal Origin As String, ByVal Units As enUnitType, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.StoredNearestRadial_DataSetOperationCompleted Is Nothing) Then
				Me.StoredNearestRadial_DataSetOperationCompleted = AddressOf Me.OnStoredNearestRadial_DataSetOperationCompleted
			End If
			' Sends the same seven values as the blocking form.
			Me.InvokeAsync("StoredNearestRadial_DataSet", New Object() {Origin, Units, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.StoredNearestRadial_DataSetOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Forwards the outcome only when a handler is attached.
		''' </summary>
		Private Sub OnStoredNearestRadial_DataSetOperationCompleted(ByVal arg As Object)
			If (Not (Me.StoredNearestRadial_DataSetCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent StoredNearestRadial_DataSetCompleted(Me, New StoredNearestRadial_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Blocking Changes call with five arguments: StartDate, EndDate, then the account values.
		''' StartDate is a Date and is serialized by the XmlSerializer as an XML date-time, while
		''' EndDate is sent as the string given. The reply is deserialized into ChangesResults.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/Changes", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
		Public Function Changes(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As ChangesResults
			' The argument order must stay StartDate, EndDate, AccountCode, LicenseKey, MachineId
			' to line up with the request elements.
			Dim results() As Object = Me.Invoke("Changes", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId})
			' Callers should read IsError on the returned ChangesResults before using its Results
			' array.
			Return CType(results(0), ChangesResults)
		End Function

		''' <summary>
		''' Begin form of Changes; EndChanges completes it with the returned IAsyncResult.
		''' </summary>
		Public Function BeginChanges(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
			Return Me.BeginInvoke("Changes", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId}, callback, asyncState)
		End Function

		''' <summary>
		''' Waits for and unpacks the Changes reply, rethrowing any exception raised during the
		''' call.
		''' </summary>
		Public Function EndChanges(ByVal asyncResult As System.IAsyncResult) As ChangesResults
			Dim results() As Object = Me.EndInvoke(asyncResult)
			Return CType(results(0), ChangesResults)
		End Function

		''' <summary>
		''' No-state overload of ChangesAsync.
		''' </summary>
		Public Overloads Sub ChangesAsync(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
			Me.ChangesAsync(StartDate, EndDate, AccountCode, LicenseKey, MachineId, Nothing)
		End Sub

		''' <summary>
		''' Event-based Changes call. It caches its completion delegate and reports through
		''' ChangesCompleted.
		''' </summary>
		Public Overloads Sub ChangesAsync(ByVal StartDate As Date, ByVal EndDate As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
			If (Me.ChangesOperationCompleted Is Nothing) Then
				Me.ChangesOperationCompleted = AddressOf Me.OnChangesOperationCompleted
			End If
			Me.InvokeAsync("Changes", New Object() {StartDate, EndDate, AccountCode, LicenseKey, MachineId}, Me.ChangesOperationCompleted, userState)
		End Sub

		''' <summary>
		''' Adapts completion data into ChangesCompletedEventArgs for subscribers.
		''' </summary>
		Private Sub OnChangesOperationCompleted(ByVal arg As Object)
			If (Not (Me.ChangesCompletedEvent) Is Nothing) Then
				Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
				RaiseEvent ChangesCompleted(Me, New ChangesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
			End If
		End Sub

		''' <summary>
		''' Re-exposes the base class CancelAsync on this type without adding behavior. The
		''' userState must be the same object passed to the Async call being cancelled.
		''' </summary>
		Public Shadows Sub CancelAsync(ByVal userState As Object)
			MyBase.CancelAsync(userState)
		End Sub

		''' <summary>
		''' Reports True only for an absolute URL whose host name is localhost and whose port is
		''' 1024 or higher.
		''' </summary>
		Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
			' Guards against a Nothing url before parsing. The empty-string test compares
			' references with Is, so it matches the String.Empty instance itself.
			If ((url Is Nothing) OrElse (url Is String.Empty)) Then
				Return False
			End If
			' The Uri constructor throws UriFormatException for relative or malformed text, so the
			' method expects an absolute URL.
			Dim wsUri As System.Uri = New System.Uri(url)
			If ((wsUri.Port >= 1024) AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
				Return True
			End If
			Return False
		End Function
	End Class

	''' <summary>
	''' Container of CleanseResult rows plus error details: IsError, ErrorNumber and ErrorMessage.
	''' XmlTypeAttribute ties the type to the PostcodeAnywhere2 namespace, so renaming a property or
	''' changing that namespace stops the XmlSerializer from matching the service's elements.
	''' DebuggerStepThrough makes the debugger step over these accessors.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class CleanseResults

		''' <summary>
		''' Each property in this class is a plain get/set over a private field with no validation;
		''' the XmlSerializer needs public read-write properties to fill the object.
		''' </summary>
		Private isErrorField As Boolean

		Private errorNumberField As Integer

		Private errorMessageField As String

		''' <summary>
		''' Stays Nothing until a caller or the deserializer sets it, so readers of Results should
		''' guard against Nothing as well as an empty array.
		''' </summary>
		Private resultsField() As CleanseResult

		Public Property IsError() As Boolean
			Get
				Return Me.isErrorField
			End Get
			Set
				Me.isErrorField = value
			End Set
		End Property

		Public Property ErrorNumber() As Integer
			Get
				Return Me.errorNumberField
			End Get
			Set
				Me.errorNumberField = value
			End Set
		End Property

		Public Property ErrorMessage() As String
			Get
				Return Me.errorMessageField
			End Get
			Set
				Me.errorMessageField = value
			End Set
		End Property

		''' <summary>
		''' With IsNullable set to False, Nothing entries in the array are left out on serialization
		''' rather than written as nil elements, so their positions are not kept.
		''' </summary>
		<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
		Public Property Results() As CleanseResult()
			Get
				Return Me.resultsField
			End Get
			Set
				Me.resultsField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' One row of a cleanse reply, with an identifier, a description and a confidence value. The
	''' code places no bounds on Confidence; it holds whatever the reply contains.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class CleanseResult

		Private idField As String

		Private descriptionField As String

		''' <summary>
		''' Double, so a missing element leaves 0 rather than Nothing.
		''' </summary>
		Private confidenceField As Double

		Public Property Id() As String
			Get
				Return Me.idField
			End Get
			Set
				Me.idField = value
			End Set
		End Property

		Public Property Description() As String
			Get
				Return Me.descriptionField
			End Get
			Set
				Me.descriptionField = value
			End Set
		End Property

		Public Property Confidence() As Double
			Get
				Return Me.confidenceField
			End Get
			Set
				Me.confidenceField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' One change row with an identifier, a date, two enumerated classifications and a description.
	''' It is carried in the Results array of ChangesResults.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class ChangesResult

		Private idField As String

		''' <summary>
		''' A Date is a value type, so if the element is missing this holds the default date rather
		''' than Nothing.
		''' </summary>
		Private changeDateField As Date

		''' <summary>
		''' Enumerations are serialized by member name; a name in the reply that enChangeType does
		''' not define makes deserialization fail.
		''' </summary>
		Private changeTypeField As enChangeType

		''' <summary>
		''' The same name-matching rule applies to enChangeReason.
		''' </summary>
		Private changeReasonField As enChangeReason

		Private descriptionField As String

		Public Property ID() As String
			Get
				Return Me.idField
			End Get
			Set
				Me.idField = value
			End Set
		End Property

		Public Property ChangeDate() As Date
			Get
				Return Me.changeDateField
			End Get
			Set
				Me.changeDateField = value
			End Set
		End Property

		Public Property ChangeType() As enChangeType
			Get
				Return Me.changeTypeField
			End Get
			Set
				Me.changeTypeField = value
			End Set
		End Property

		Public Property ChangeReason() As enChangeReason
			Get
				Return Me.changeReasonField
			End Get
			Set
				Me.changeReasonField = value
			End Set
		End Property

		Public Property Description() As String
			Get
				Return Me.descriptionField
			End Get
			Set
				Me.descriptionField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Reply type of the Changes operations. It has the same error-plus-rows shape as
	''' CleanseResults, holding ChangesResult items.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class ChangesResults

		Private isErrorField As Boolean

		Private errorNumberField As Integer

		Private errorMessageField As String

		''' <summary>
		''' Nothing when the reply carries no rows element, so check it before iterating.
		''' </summary>
		Private resultsField() As ChangesResult

		Public Property IsError() As Boolean
			Get
				Return Me.isErrorField
			End Get
			Set
				Me.isErrorField = value
			End Set
		End Property

		Public Property ErrorNumber() As Integer
			Get
				Return Me.errorNumberField
			End Get
			Set
				Me.errorNumberField = value
			End Set
		End Property

		Public Property ErrorMessage() As String
			Get
				Return Me.errorMessageField
			End Get
			Set
				Me.errorMessageField = value
			End Set
		End Property

		''' <summary>
		''' Nothing items are skipped when serializing, as in the other result arrays.
		''' </summary>
		<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
		Public Property Results() As ChangesResult()
			Get
				Return Me.resultsField
			End Get
			Set
				Me.resultsField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' One row of a StoredNearest3 reply. Each row pairs origin and destination postcodes with an
	''' identifier, description, name, distance and two integer grid coordinates.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class NearestResult2

		Private originPostcodeField As String

		Private destinationPostcodeField As String

		Private idField As String

		Private descriptionField As String

		Private nameField As String

		''' <summary>
		''' Double, so a fractional distance from the reply is kept unchanged.
		''' </summary>
		Private distanceField As Double

		''' <summary>
		''' Integer, so the reply must carry a whole number here or deserialization fails.
		''' </summary>
		Private gridEastMField As Integer

		Private gridNorthMField As Integer

		Public Property OriginPostcode() As String
			Get
				Return Me.originPostcodeField
			End Get
			Set
				Me.originPostcodeField = value
			End Set
		End Property

		Public Property DestinationPostcode() As String
			Get
				Return Me.destinationPostcodeField
			End Get
			Set
				Me.destinationPostcodeField = value
			End Set
		End Property

		Public Property ID() As String
			Get
				Return Me.idField
			End Get
			Set
				Me.idField = value
			End Set
		End Property

		Public Property Description() As String
			Get
				Return Me.descriptionField
			End Get
			Set
				Me.descriptionField = value
			End Set
		End Property

		Public Property Name() As String
			Get
				Return Me.nameField
			End Get
			Set
				Me.nameField = value
			End Set
		End Property

		Public Property Distance() As Double
			Get
				Return Me.distanceField
			End Get
			Set
				Me.distanceField = value
			End Set
		End Property

		Public Property GridEastM() As Integer
			Get
				Return Me.gridEastMField
			End Get
			Set
				Me.gridEastMField = value
			End Set
		End Property

		Public Property GridNorthM() As Integer
			Get
				Return Me.gridNorthMField
			End Get
			Set
				Me.gridNorthMField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Typed reply of StoredNearest3 and EndStoredNearest3, holding NearestResult2 rows plus the
	''' shared error fields.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class NearestResults2

		Private isErrorField As Boolean

		Private errorNumberField As Integer

		Private errorMessageField As String

		''' <summary>
		''' Can be Nothing even when IsError is False if the reply carries no rows element.
		''' </summary>
		Private resultsField() As NearestResult2

		Public Property IsError() As Boolean
			Get
				Return Me.isErrorField
			End Get
			Set
				Me.isErrorField = value
			End Set
		End Property

		Public Property ErrorNumber() As Integer
			Get
				Return Me.errorNumberField
			End Get
			Set
				Me.errorNumberField = value
			End Set
		End Property

		Public Property ErrorMessage() As String
			Get
				Return Me.errorMessageField
			End Get
			Set
				Me.errorMessageField = value
			End Set
		End Property

		''' <summary>
		''' Nothing items are omitted from the serialized array.
		''' </summary>
		<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
		Public Property Results() As NearestResult2()
			Get
				Return Me.resultsField
			End Get
			Set
				Me.resultsField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' One location row, holding a description and two integer grid coordinates with the same
	''' element names as in NearestResult2.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class LocationResult

		Private descriptionField As String

		Private gridEastMField As Integer

		Private gridNorthMField As Integer

		Public Property Description() As String
			Get
				Return Me.descriptionField
			End Get
			Set
				Me.descriptionField = value
			End Set
		End Property

		Public Property GridEastM() As Integer
			Get
				Return Me.gridEastMField
			End Get
			Set
				Me.gridEastMField = value
			End Set
		End Property

		Public Property GridNorthM() As Integer
			Get
				Return Me.gridNorthMField
			End Get
			Set
				Me.gridNorthMField = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Error-plus-rows container for LocationResult items, with the same shape and namespace
	''' binding as the other result classes.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
	System.SerializableAttribute(),
	System.Diagnostics.DebuggerStepThroughAttribute(),
	System.ComponentModel.DesignerCategoryAttribute("code"),
	System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>
	Public Class LocationResults

		Private isErrorField As Boolean

		Private errorNumberField As Integer

		Private errorMessageField As String

		''' <summary>
		''' Nothing until filled, so readers must guard against it.
		''' </summary>
		Private resultsField() As LocationResult

		Public Property IsError() As Boolean
			Get
				Return Me.isErrorField
			End Get
			Set
				Me.isErrorField = value
			End Set
		End Property

		Public Property ErrorNumber() As Integer
			Get
				Return Me.errorNumberField
			End Get
			Set
				Me.errorNumberField = value
			End Set
		End Property

		Public Property ErrorMessage() As String
			Get
				Return Me.errorMessageField
			End Get
			Set
				Me.errorMessageField = value
			End Set
		End Property

		''' <summary>
		''' Nothing entries are left out when the array is serialized.
		''' </summary>
		<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
		Public Property Results() As LocationResult()
			Get
				Return Me.resultsField
			End Get
			Set
				Me.resultsField = value
			End Set
		End Property
	End Class

End Namespace
