' Exposes remote SOAP operations as client methods on a SoapHttpClientProtocol proxy: area
' statistics by outcode, sector or street key, the nearest outcodes or sectors around a
' coordinate, and PO box lookup. Every operation comes in four forms, and each form goes through
' the base class. The blocking form uses Invoke, the Begin/End pair uses BeginInvoke and
' EndInvoke, and the event-based Async overloads use InvokeAsync, reporting back through a private
' OperationCompleted handler and a public Completed event. For each operation, the name string,
' the attribute on the synchronous method and the order of the argument array must stay in step,
' because the base class matches them to build the request. Each typed operation shown also has a
' _DataSet variant that calls a distinct remote operation and returns a DataSet.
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
        ''' The first argument becomes the SOAPAction header. With Literal use and Wrapped style,
        ''' the arguments travel as child elements of a wrapper element in the given namespace, each
        ''' named after its parameter. Renaming Outcode or any credential parameter therefore
        ''' changes the XML the server receives, even though callers compile unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByOutcode_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByOutcode_DataSet(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Invoke finds the operation by this name and serializes the array in order against
            ' the declared parameters. It returns the response values with the return value first.
            ' A SOAP fault or a transport failure surfaces here as an exception, not as a result.
            Dim results() As Object = Me.Invoke("StatisticsByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId})
            ' CType passes a missing result through as Nothing. It throws InvalidCastException if
            ' the deserialized value is not a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The caller owns the returned IAsyncResult and
        ''' must hand it to EndStatisticsByOutcode_DataSet to get the DataSet. If a callback is
        ''' given, it runs when the response arrives, and asyncState is carried on the IAsyncResult
        ''' for it to read.
        ''' </summary>
        Public Function BeginStatisticsByOutcode_DataSet(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StatisticsByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        Public Function EndStatisticsByOutcode_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the request is still running and rethrows any error it hit, so
            ' failures of the Begin form appear here rather than in the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState means that, on this instance, only one such call without
        ''' state can be pending at a time. The base class rejects a second call with the same state
        ''' while the first is outstanding.
        ''' </summary>
        Public Overloads Sub StatisticsByOutcode_DataSetAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StatisticsByOutcode_DataSetAsync(Outcode, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        Public Overloads Sub StatisticsByOutcode_DataSetAsync(ByVal Outcode As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The completion delegate is created on first use and reused for every later call of
            ' this operation, so repeated calls allocate no new delegate.
            If (Me.StatisticsByOutcode_DataSetOperationCompleted Is Nothing) Then
                Me.StatisticsByOutcode_DataSetOperationCompleted = AddressOf Me.OnStatisticsByOutcode_DataSetOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response arrives, the base class posts the
            ' stored delegate through the synchronization context captured at this call, so in a
            ' UI application the handler runs on the thread that started the request.
            Me.InvokeAsync("StatisticsByOutcode_DataSet", New Object() {Outcode, AccountCode, LicenseKey, MachineId}, Me.StatisticsByOutcode_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs built by the base class. It repackages them as
        ''' this operation's own event args, carrying the results array, any error, the cancel flag
        ''' and the caller's userState.
        ''' </summary>
        Private Sub OnStatisticsByOutcode_DataSetOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is checked first so that no event args are built
            ' when nothing is subscribed; RaiseEvent alone would skip only the invocation.
            If (Not (Me.StatisticsByOutcode_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StatisticsByOutcode_DataSetCompleted(Me, New StatisticsByOutcode_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the typed StatisticsResults rather than a DataSet. XmlSerializer maps the
        ''' response element onto that class, so the class's shape must match what the server sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsBySector", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsBySector(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As StatisticsResults
            ' The array order Sector, AccountCode, LicenseKey, MachineId mirrors the declaration.
            ' Reordering the array without reordering the parameters would send each value under
            ' the wrong element name.
            Dim results() As Object = Me.Invoke("StatisticsBySector", New Object() {Sector, AccountCode, LicenseKey, MachineId})
            ' results(0) is the deserialized return value; out parameters would follow it, and
            ' this operation declares none.
            Return CType(results(0),StatisticsResults)
        End Function
        
        ''' <summary>
        ''' Begin form of StatisticsBySector. The request is serialized and sent the same way as the
        ''' blocking call, but control returns before the response.
        ''' </summary>
        Public Function BeginStatisticsBySector(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StatisticsBySector", New Object() {Sector, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult returned by BeginStatisticsBySector. It blocks until the
        ''' response is in, and it rethrows any failure of the request.
        ''' </summary>
        Public Function EndStatisticsBySector(ByVal asyncResult As System.IAsyncResult) As StatisticsResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),StatisticsResults)
        End Function
        
        ''' <summary>
        ''' Overload without userState; it delegates with Nothing, so the single-pending-call limit
        ''' applies.
        ''' </summary>
        Public Overloads Sub StatisticsBySectorAsync(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StatisticsBySectorAsync(Sector, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' A distinct userState per call lets several sector requests run at once on one instance,
        ''' and lets the Completed handler tell them apart.
        ''' </summary>
        Public Overloads Sub StatisticsBySectorAsync(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Lazily binds the completion delegate once; later calls reuse the same field.
            If (Me.StatisticsBySectorOperationCompleted Is Nothing) Then
                Me.StatisticsBySectorOperationCompleted = AddressOf Me.OnStatisticsBySectorOperationCompleted
            End If
            ' The operation name here must match the synchronous method's name, because the base
            ' class looks up the SOAP attribute through it.
            Me.InvokeAsync("StatisticsBySector", New Object() {Sector, AccountCode, LicenseKey, MachineId}, Me.StatisticsBySectorOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the captured context once the sector request finishes, whether it succeeded,
        ''' failed or was cancelled.
        ''' </summary>
        Private Sub OnStatisticsBySectorOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached; the result is then dropped.
            If (Not (Me.StatisticsBySectorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded unchanged, so handlers must check them before
                ' using the results.
                RaiseEvent StatisticsBySectorCompleted(Me, New StatisticsBySectorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Separate remote operation from StatisticsBySector: same inputs, but the response is
        ''' deserialized as a DataSet, so its tables and columns come from the server's schema at
        ''' run time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsBySector_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsBySector_DataSet(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' The argument array is built afresh on each call, so a caller's later changes to its
            ' variables do not affect this request.
            Dim results() As Object = Me.Invoke("StatisticsBySector_DataSet", New Object() {Sector, AccountCode, LicenseKey, MachineId})
            ' The DataSet comes back as the first response value; CType yields Nothing if the
            ' server sent none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts StatisticsBySector_DataSet without blocking; the callback and asyncState work as
        ''' in the other Begin forms.
        ''' </summary>
        Public Function BeginStatisticsBySector_DataSet(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StatisticsBySector_DataSet", New Object() {Sector, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the Begin call by waiting for the response, surfacing any request error here.
        ''' </summary>
        Public Function EndStatisticsBySector_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Shorthand that supplies Nothing as userState.
        ''' </summary>
        Public Overloads Sub StatisticsBySector_DataSetAsync(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StatisticsBySector_DataSetAsync(Sector, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wires the completion path on first use, then queues the request with the caller's
        ''' userState.
        ''' </summary>
        Public Overloads Sub StatisticsBySector_DataSetAsync(ByVal Sector As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.StatisticsBySector_DataSetOperationCompleted Is Nothing) Then
                Me.StatisticsBySector_DataSetOperationCompleted = AddressOf Me.OnStatisticsBySector_DataSetOperationCompleted
            End If
            ' Completion is reported only through StatisticsBySector_DataSetCompleted; there is no
            ' return value.
            Me.InvokeAsync("StatisticsBySector_DataSet", New Object() {Sector, AccountCode, LicenseKey, MachineId}, Me.StatisticsBySector_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base class's completion data into
        ''' StatisticsBySector_DataSetCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnStatisticsBySector_DataSetOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, nothing further happens and the outcome, including any error,
            ' goes unobserved.
            If (Not (Me.StatisticsBySector_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StatisticsBySector_DataSetCompleted(Me, New StatisticsBySector_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Street-key variant of the typed statistics call. It sends the key as a string exactly as
        ''' given, with no client-side check for empty or Nothing values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByStreetKey", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByStreetKey(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As StatisticsResults
            ' The four values are boxed into the array in declaration order; the serializer pairs
            ' them with the parameter names by position.
            Dim results() As Object = Me.Invoke("StatisticsByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId})
            ' Casts the first response value to StatisticsResults; a mismatched type raises
            ' InvalidCastException here rather than at the server.
            Return CType(results(0),StatisticsResults)
        End Function
        
        ''' <summary>
        ''' Non-blocking form of StatisticsByStreetKey; pair it with EndStatisticsByStreetKey.
        ''' </summary>
        Public Function BeginStatisticsByStreetKey(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StatisticsByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and returns the typed result, rethrowing any failure from the request.
        ''' </summary>
        Public Function EndStatisticsByStreetKey(ByVal asyncResult As System.IAsyncResult) As StatisticsResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),StatisticsResults)
        End Function
        
        ''' <summary>
        ''' Calls the full overload with Nothing as state.
        ''' </summary>
        Public Overloads Sub StatisticsByStreetKeyAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StatisticsByStreetKeyAsync(StreetKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call with its own userState is tracked separately by the base class until it
        ''' completes.
        ''' </summary>
        Public Overloads Sub StatisticsByStreetKeyAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Creates the delegate to OnStatisticsByStreetKeyOperationCompleted only once per
            ' instance.
            If (Me.StatisticsByStreetKeyOperationCompleted Is Nothing) Then
                Me.StatisticsByStreetKeyOperationCompleted = AddressOf Me.OnStatisticsByStreetKeyOperationCompleted
            End If
            ' Queues the request and returns immediately; the result arrives through
            ' StatisticsByStreetKeyCompleted.
            Me.InvokeAsync("StatisticsByStreetKey", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, Me.StatisticsByStreetKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Entry point for completion of a street-key request, called through the stored delegate.
        ''' </summary>
        Private Sub OnStatisticsByStreetKeyOperationCompleted(ByVal arg As Object)
            ' Avoids building event args when no code listens.
            If (Not (Me.StatisticsByStreetKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass straight into the typed args, so
                ' the handler sees exactly what the base class recorded.
                RaiseEvent StatisticsByStreetKeyCompleted(Me, New StatisticsByStreetKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the street-key statistics; it calls its own remote operation rather than
        ''' converting the typed result locally.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/StatisticsByStreetKey_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatisticsByStreetKey_DataSet(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same four arguments and order as StatisticsByStreetKey; only the operation name
            ' differs.
            Dim results() As Object = Me.Invoke("StatisticsByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId})
            ' Returns the server's DataSet as the first response value, or Nothing if the response
            ' carried none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Begin form; the returned IAsyncResult is the only handle for collecting the DataSet
        ''' later.
        ''' </summary>
        Public Function BeginStatisticsByStreetKey_DataSet(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("StatisticsByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until done and returns the DataSet, or throws the error the request hit.
        ''' </summary>
        Public Function EndStatisticsByStreetKey_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub StatisticsByStreetKey_DataSetAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.StatisticsByStreetKey_DataSetAsync(StreetKey, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Ensures the completion delegate exists, then starts the DataSet request asynchronously.
        ''' </summary>
        Public Overloads Sub StatisticsByStreetKey_DataSetAsync(ByVal StreetKey As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.StatisticsByStreetKey_DataSetOperationCompleted Is Nothing) Then
                Me.StatisticsByStreetKey_DataSetOperationCompleted = AddressOf Me.OnStatisticsByStreetKey_DataSetOperationCompleted
            End If
            ' The array order must stay identical to the synchronous overload, or values land in
            ' the wrong elements.
            Me.InvokeAsync("StatisticsByStreetKey_DataSet", New Object() {StreetKey, AccountCode, LicenseKey, MachineId}, Me.StatisticsByStreetKey_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds StatisticsByStreetKey_DataSetCompletedEventArgs from the base class's completion
        ''' data.
        ''' </summary>
        Private Sub OnStatisticsByStreetKey_DataSetOperationCompleted(ByVal arg As Object)
            ' Returns quietly when there is no subscriber.
            If (Not (Me.StatisticsByStreetKey_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StatisticsByStreetKey_DataSetCompleted(Me, New StatisticsByStreetKey_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a full coordinate set on every call: Easting and Northing as integers, and
        ''' Latitude and Longitude as doubles with a Datum. Radius and Items also go out as given,
        ''' with no client-side range check, so zero or negative values reach the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestOutcodes", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NearestOutcodes(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Ten values are boxed in declaration order; enDatum is written by XmlSerializer under
            ' its member name, so renaming an enum member changes the request.
            Dim results() As Object = Me.Invoke("NearestOutcodes", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId})
            ' The response is deserialized into NearestResults and returned as the first value.
            Return CType(results(0),NearestResults)
        End Function
        
        ''' <summary>
        ''' Begin form with the same ten request values, followed by callback and asyncState.
        ''' </summary>
        Public Function BeginNearestOutcodes(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestOutcodes", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Collects the NearestResults for a prior BeginNearestOutcodes, rethrowing any request
        ''' failure.
        ''' </summary>
        Public Function EndNearestOutcodes(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),NearestResults)
        End Function
        
        ''' <summary>
        ''' Shorter overload that fills in Nothing for userState.
        ''' </summary>
        Public Overloads Sub NearestOutcodesAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestOutcodesAsync(Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts NearestOutcodes in the background; pass a distinct userState to run several
        ''' searches at once.
        ''' </summary>
        Public Overloads Sub NearestOutcodesAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Binds the completion handler on the first asynchronous call only.
            If (Me.NearestOutcodesOperationCompleted Is Nothing) Then
                Me.NearestOutcodesOperationCompleted = AddressOf Me.OnNearestOutcodesOperationCompleted
            End If
            ' The array here must list the values in the same order as the synchronous overload,
            ' because the serializer matches by position.
            Me.InvokeAsync("NearestOutcodes", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestOutcodesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for NearestOutcodes, run on the context captured when the call started.
        ''' </summary>
        Private Sub OnNearestOutcodesOperationCompleted(ByVal arg As Object)
            ' No listener means no event args are built.
            If (Not (Me.NearestOutcodesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in NearestOutcodesCompletedEventArgs for
                ' subscribers.
                RaiseEvent NearestOutcodesCompleted(Me, New NearestOutcodesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet variant of the outcode search; it takes the same ten inputs but calls a separate
        ''' remote operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestOutcodes_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NearestOutcodes_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Builds the request from the coordinates, the search limits and the credentials in
            ' declared order.
            Dim results() As Object = Me.Invoke("NearestOutcodes_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet from the first response value.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Non-blocking form; finish it with EndNearestOutcodes_DataSet.
        ''' </summary>
        Public Function BeginNearestOutcodes_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestOutcodes_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for completion and returns the DataSet, or rethrows the failure.
        ''' </summary>
        Public Function EndNearestOutcodes_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Supplies Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub NearestOutcodes_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestOutcodes_DataSetAsync(Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets up the completion delegate if needed, then starts the request.
        ''' </summary>
        Public Overloads Sub NearestOutcodes_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.NearestOutcodes_DataSetOperationCompleted Is Nothing) Then
                Me.NearestOutcodes_DataSetOperationCompleted = AddressOf Me.OnNearestOutcodes_DataSetOperationCompleted
            End If
            ' Fire-and-return; the outcome comes back only through
            ' NearestOutcodes_DataSetCompleted.
            Me.InvokeAsync("NearestOutcodes_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestOutcodes_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds NearestOutcodes_DataSetCompletedEventArgs from the completion data.
        ''' </summary>
        Private Sub OnNearestOutcodes_DataSetOperationCompleted(ByVal arg As Object)
            ' Skips the work when nothing is subscribed.
            If (Not (Me.NearestOutcodes_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestOutcodes_DataSetCompleted(Me, New NearestOutcodes_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sector-level counterpart of NearestOutcodes, with identical parameters and a
        ''' NearestResults return type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestSectors", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NearestSectors(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As NearestResults
            ' Same ten values in the same order as NearestOutcodes; only the operation name
            ' selects sectors instead.
            Dim results() As Object = Me.Invoke("NearestSectors", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId})
            ' Deserialized NearestResults from the first response value.
            Return CType(results(0),NearestResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the sector search.
        ''' </summary>
        Public Function BeginNearestSectors(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestSectors", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and returns the sector results, rethrowing any request error.
        ''' </summary>
        Public Function EndNearestSectors(ByVal asyncResult As System.IAsyncResult) As NearestResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),NearestResults)
        End Function
        
        ''' <summary>
        ''' Overload without caller state.
        ''' </summary>
        Public Overloads Sub NearestSectorsAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestSectorsAsync(Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the sector search asynchronously; distinct userState values allow concurrent
        ''' searches.
        ''' </summary>
        Public Overloads Sub NearestSectorsAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' The delegate is bound once and shared by all later NearestSectorsAsync calls.
            If (Me.NearestSectorsOperationCompleted Is Nothing) Then
                Me.NearestSectorsOperationCompleted = AddressOf Me.OnNearestSectorsOperationCompleted
            End If
            ' The name passed here must match NearestSectors for the base class to find its SOAP
            ' settings.
            Me.InvokeAsync("NearestSectors", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestSectorsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for the sector search.
        ''' </summary>
        Private Sub OnNearestSectorsOperationCompleted(ByVal arg As Object)
            ' Does nothing when there is no handler.
            If (Not (Me.NearestSectorsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Packages the results, error, cancel flag and state into
                ' NearestSectorsCompletedEventArgs.
                RaiseEvent NearestSectorsCompleted(Me, New NearestSectorsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet form of the sector search, calling its own remote operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/NearestSectors_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NearestSectors_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Arguments are boxed in declared order under the NearestSectors_DataSet operation
            ' name.
            Dim results() As Object = Me.Invoke("NearestSectors_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId})
            ' Returns the server's DataSet, or Nothing if the response had no result.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the request without waiting.
        ''' </summary>
        Public Function BeginNearestSectors_DataSet(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("NearestSectors_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes a BeginNearestSectors_DataSet call.
        ''' </summary>
        Public Function EndNearestSectors_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub NearestSectors_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.NearestSectors_DataSetAsync(Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the DataSet sector search after ensuring the completion delegate exists.
        ''' </summary>
        Public Overloads Sub NearestSectors_DataSetAsync(ByVal Easting As Integer, ByVal Northing As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Datum As enDatum, ByVal Radius As Integer, ByVal Items As Integer, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.NearestSectors_DataSetOperationCompleted Is Nothing) Then
                Me.NearestSectors_DataSetOperationCompleted = AddressOf Me.OnNearestSectors_DataSetOperationCompleted
            End If
            ' Results reach callers only through NearestSectors_DataSetCompleted.
            Me.InvokeAsync("NearestSectors_DataSet", New Object() {Easting, Northing, Latitude, Longitude, Datum, Radius, Items, AccountCode, LicenseKey, MachineId}, Me.NearestSectors_DataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion data into NearestSectors_DataSetCompletedEventArgs.
        ''' </summary>
        Private Sub OnNearestSectors_DataSetOperationCompleted(ByVal arg As Object)
            ' Stops early when nothing listens.
            If (Not (Me.NearestSectors_DataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NearestSectors_DataSetCompleted(Me, New NearestSectors_DataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PO box lookup: PoBox and Town travel with the credentials, and the reply is deserialized
        ''' into InterimResults.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPoBox", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPoBox(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As InterimResults
            ' Five values in declaration order; swapping PoBox and Town in the array would send
            ' each under the other's element name.
            Dim results() As Object = Me.Invoke("ByPoBox", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId})
            ' Casts the first response value to InterimResults.
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Begin form of the PO box lookup.
        ''' </summary>
        Public Function BeginByPoBox(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPoBox", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and returns the InterimResults, rethrowing any request error.
        ''' </summary>
        Public Function EndByPoBox(ByVal asyncResult As System.IAsyncResult) As InterimResults
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),InterimResults)
        End Function
        
        ''' <summary>
        ''' Calls the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ByPoBoxAsync(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPoBoxAsync(PoBox, Town, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the PO box lookup asynchronously; userState identifies the call in the Completed
        ''' handler.
        ''' </summary>
        Public Overloads Sub ByPoBoxAsync(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            ' Creates the completion delegate on first use.
            If (Me.ByPoBoxOperationCompleted Is Nothing) Then
                Me.ByPoBoxOperationCompleted = AddressOf Me.OnByPoBoxOperationCompleted
            End If
            ' Queues the lookup and returns at once.
            Me.InvokeAsync("ByPoBox", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId}, Me.ByPoBoxOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion hook for ByPoBox, run on the context captured at the call.
        ''' </summary>
        Private Sub OnByPoBoxOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is discarded.
            If (Not (Me.ByPoBoxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the results and status to ByPoBoxCompleted subscribers.
                RaiseEvent ByPoBoxCompleted(Me, New ByPoBoxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DataSet variant of the PO box lookup; it calls a separate remote operation with the same
        ''' five inputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("PostcodeAnywhere2/ByPoBox_DataSet", RequestNamespace:="PostcodeAnywhere2", ResponseNamespace:="PostcodeAnywhere2", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ByPoBox_DataSet(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String) As System.Data.DataSet
            ' Same argument order as ByPoBox, sent under the _DataSet operation name.
            Dim results() As Object = Me.Invoke("ByPoBox_DataSet", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId})
            ' Returns the DataSet from the first response value.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Non-blocking form; finish it with EndByPoBox_DataSet.
        ''' </summary>
        Public Function BeginByPoBox_DataSet(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ByPoBox_DataSet", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for completion and returns the DataSet, or rethrows any error.
        ''' </summary>
        Public Function EndByPoBox_DataSet(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Delegates with Nothing as userState.
        ''' </summary>
        Public Overloads Sub ByPoBox_DataSetAsync(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String)
            Me.ByPoBox_DataSetAsync(PoBox, Town, AccountCode, LicenseKey, MachineId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the completion delegate, then starts the DataSet PO box lookup through
        ''' InvokeAsync.
        ''' </summary>
        Public Overloads Sub ByPoBox_DataSetAsync(ByVal PoBox As String, ByVal Town As String, ByVal AccountCode As String, ByVal LicenseKey As String, ByVal MachineId As String, ByVal userState As Object)
            If (Me.ByPoBox_DataSetOperationCompleted Is Nothing) Then
                Me.ByPoBox_DataSetOperationCompleted = AddressOf Me.OnByPoBox_DataSetOperationCompleted
            End If
            ' The outcome is delivered through the stored OperationCompleted delegate once the
            ' response arrives.
            Me.InvokeAsync("ByPoBox_DataSet", New Object() {PoBox, Town, AccountCode, LicenseKey, MachineId}, Me.ByPoBox_DataSetOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
