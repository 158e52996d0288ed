Imports System.Net.Http

''' <summary>
''' Objects shared by the add-in's forms and models, and the data helpers of the screens that have
''' no model of their own. TempsMain sets ControllerObj before it builds any screen.
''' </summary>
Public Module GlobalVariables

    Public ControllerObj As Controller

    ''' <summary>
    ''' One client for every Time Sheet Portal call, so connections are reused.
    ''' </summary>
    Public HttpClient1 As New HttpClient

    Public WeekViewModelObj As WeekViewModel

    ''' <summary>
    ''' The data server takes plain SQL text, so a value put into a quoted literal has its single
    ''' quotes doubled; O'Neil becomes O''Neil and Nothing becomes "".
    ''' </summary>
    Friend Function SqlText(value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' A typed value for a LIKE filter: * % [ and ] are bracketed, so each is matched as itself,
    ''' and single quotes are doubled.
    ''' </summary>
    Friend Function LikeText(value As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(value, "[*%\[\]]", "[$0]").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes one new row through SaveData, so its values travel as data, not as SQL text. Columns
    ''' the table lacks (optional ones such as PendingContracts.Postcode) are left out.
    ''' </summary>
    Friend Function InsertRow(table As String, values As Dictionary(Of String, Object)) As Boolean
        Dim ds As DataSet = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(New ArrayList From {table})
        Dim dr As DataRow = ds.Tables(table).NewRow
        For Each kv In values
            If ds.Tables(table).Columns.Contains(kv.Key) Then dr(kv.Key) = If(kv.Value, DBNull.Value)
        Next
        ds.Tables(table).Rows.Add(dr)
        Return String.Equals(CStr(RSObjectModel.Application.DataService.Datasave.SaveData(ds)).ToLower, "ok")
    End Function

    ''' <summary>
    ''' Sends the added, changed and deleted rows of a keyed table through SaveData and accepts them
    ''' once the server answers "ok".
    ''' </summary>
    Friend Function SaveTable(dt As DataTable) As Boolean
        Dim changes As DataTable = dt.GetChanges
        If changes Is Nothing Then Return True
        Dim ds As New DataSet
        ds.Tables.Add(changes)
        If Not String.Equals(CStr(RSObjectModel.Application.DataService.Datasave.SaveData(ds)).ToLower, "ok") Then
            MessageBox.Show("Error in Save - Please try again")
            Return False
        End If
        dt.AcceptChanges()
        Return True
    End Function

End Module
