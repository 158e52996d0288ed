' Creates new log items in bulk and stores their bodies for later saving. The constructor loads a
' private dataset holding the LogItems, LogDataIndex and LogData tables. It then inspects the
' LogItems schema to decide whether bodies go to files or to single LogData rows. A caller
' typically passes text to SaveLogData, gives the returned key or path to CreateLogWithData, and
' finally calls SaveLogs to persist the pending rows together. The CreateLogNoData overloads
' instead insert directly through SQL and do not wait for SaveLogs.
Imports RSObjectModel

Public Class Logger

    Private Datasource As BusinessComponent
    Private dsdata As DataSet
    ''' <summary>
    ''' Body-storage routine chosen once in the constructor; it takes the text and returns the key
    ''' or path to record on the log row.
    ''' </summary>
    Private logDataTarget As Func(Of String, String)
    Private logDataField As String = ""
    Private monthFolder As String

    ''' <summary>
    ''' Bodies go to SaveToBlob only when the schema has LogDataPath. Both LogDataId and the absence
    ''' of either column route to SaveDirect.
    ''' </summary>
    Public Sub New()
        Dim tbls As New ArrayList From {"LogItems", "LogDataIndex", "LogData"}
        Datasource = New BusinessComponent
        dsdata = Application.DataService.DataProperties.GetSubDataSet(tbls)
        Datasource.SetDataset = dsdata
        logDataField = GetLogDataStoreField()
        If String.IsNullOrEmpty(logDataField) Then
            logDataTarget = AddressOf SaveDirect
        Else
            If String.Equals(logDataField, "LogDataId") Then
                logDataTarget = AddressOf SaveDirect
            Else
                logDataTarget = AddressOf SaveToBlob
            End If
        End If

    End Sub

    ''' <summary>
    ''' Column names are compared case-insensitively. LogDataPath wins as soon as it is seen, while
    ''' LogDataId is only remembered, so LogDataPath is preferred whichever order the columns come
    ''' back in. Returns "" when neither column exists.
    ''' </summary>
    Private Function GetLogDataStoreField() As String

        Dim sql As String = "select column_name from information_schema.Columns Where Table_Name = 'LogItems'"
        Dim dt As DataTable = Application.DataService.DataServer.SQLQuery(sql)
        Dim s As String = ""
        For Each row As DataRow In dt.Rows
            If String.Equals(row(0).ToString.ToLower, "logdatapath") Then
                Return "LogDataPath"
            ElseIf String.Equals(row(0).ToString.ToLower, "logdataid") Then
                s = "LogDataId"
            End If
        Next
        dt.Dispose()
        Return s

    End Function


    ''' <summary>
    ''' The new row is only added to the in-memory table, and nothing reaches the database until
    ''' SaveLogs. Without a storage column, the body is linked through a pending LogDataIndex row;
    ''' otherwise logDataId is written straight into that column.
    ''' </summary>
    Public Function CreateLogWithData(iType As Integer, Id As String, Subject As String, icon As Integer, companyId As String, logDataId As String) As String
        Dim key As String = Application.Factory.GetStringKey
        Dim table As DataTable = dsdata.Tables("LogItems")
        Dim row As DataRow = table.NewRow
        row(0) = key
        row("ItemId") = Id
        row("LogDate") = Now
        row("Subject") = StringLimit(Subject, 500)
        row("Type") = iType
        row("ShortUser") = Application.ShortUser
        row("Icon") = icon
        row("HasLogData") = True
        row("UserId") = userId
        row("Tag") = 0
        ' CompanyId is set only for types 0 and 5, and only when the table has that column.
        If Not String.IsNullOrEmpty(companyId) And (iType = 0 Or iType = 5) And dsdata.Tables("LogItems").Columns.Contains("CompanyId") Then
            row("CompanyId") = companyId
        End If
        If String.IsNullOrEmpty(logDataField) Then
            CreateLogIndex(key, logDataId)
        Else
            row(logDataField) = logDataId
        End If

        row.EndEdit()
        table.Rows.Add(row)

        Return key

    End Function


    Private Function CreateLogIndex(LogItemId As String, LogDataId As String) As String
        Dim key As String = Application.Factory.GetStringKey
        Dim row As DataRow = dsdata.Tables("LogDataIndex").NewRow()
        row(0) = key
        row(1) = LogItemId
        row(2) = LogDataId
        row.EndEdit()
        dsdata.Tables("LogDataIndex").Rows.Add(row)
        Return key

    End Function


    ''' <summary>
    ''' Saves every pending row through the business component. On success all three tables are
    ''' cleared so the next call does not resend them; on failure the rows stay pending.
    ''' </summary>
    Public Function SaveLogs() As Boolean
        If dsdata.Tables("LogItems").Rows.Count = 0 Then Return True
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ret As Boolean = Datasource.Save
            If ret Then
                dsdata.Tables("LogItems").Clear()
                dsdata.Tables("LogData").Clear()
                dsdata.Tables("LogDataIndex").Clear()
            End If
            Return ret
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Inserts immediately with HasLogData 'false'. The date is written with seconds forced to 00,
    ''' and the new key is returned, or "" if the insert fails or throws.
    ''' </summary>
    Public Function CreateLogNoData(iType As Integer, Id As String, Subject As String, icon As Integer, companyId As String) As String
        Dim key As String = Application.Factory.GetStringKey
        Dim logDate As String = Date.Now.ToString("yyyy-MM-ddTHH:mm:00")
        Dim logSubject As String = StringLimit(Subject, 500).Replace("'", "''")
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sql As String = String.Format("Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, UserId, CompanyId) " & vbCrLf & "                                        Values('{0}','{1}','{2}',N'{3}',{4},'{5}',{6},'false','{7}','{8}')",
                                          key, If(Id, "").Replace("'", "''"), logDate, logSubject, iType, SqlText(Application.ShortUser), icon, SqlText(userId), If(companyId, "").Replace("'", "''"))
            If DataSave.SQLNonQuery(sql) Then
                Return key
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same as the overload above, with an extra integer Tag column.
    ''' </summary>
    Public Function CreateLogNoData(iType As Integer, Id As String, Subject As String, icon As Integer, companyId As String, tag As Integer) As String
        Dim key As String = Application.Factory.GetStringKey
        Dim logDate As String = Date.Now.ToString("yyyy-MM-ddTHH:mm:00")
        Dim logSubject As String = StringLimit(Subject, 500).Replace("'", "''")
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sql As String = String.Format("Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, UserId, CompanyId, Tag) " & vbCrLf & "                                        Values('{0}','{1}','{2}',N'{3}',{4},'{5}',{6},'false','{7}','{8}', {9})",
                                          key, If(Id, "").Replace("'", "''"), logDate, logSubject, iType, SqlText(Application.ShortUser), icon, SqlText(userId), If(companyId, "").Replace("'", "''"), tag)
            If DataSave.SQLNonQuery(sql) Then
                Return key
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Empty or null text stores nothing and returns "".
    ''' </summary>
    Public Function SaveLogData(text As String) As String

        If String.IsNullOrEmpty(text) Then Return ""
        Return logDataTarget(text)

    End Function


    ''' <summary>
    ''' Queues one LogData row with SeqNo 0 and returns its key. The row is held in the dataset
    ''' until SaveLogs persists it.
    ''' </summary>
    Private Function SaveDirect(logData As String) As String

        Dim key As String = Application.Factory.GetStringKey
        Dim table As DataTable = dsdata.Tables("LogData")
        Try
            Dim row As DataRow = table.NewRow
            row(0) = key
            row("Text") = Datasource.StringLimit(logData, 3000)
            row("SeqNo") = 0
            table.Rows.Add(row)
            Return key
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Writes the file immediately under LogData\&lt;month and year&gt;\&lt;new key&gt;.txt, using
    ''' a fresh key rather than the log item's id. It returns the relative path, or "" if writing
    ''' throws.
    ''' </summary>
    Private Function SaveToBlob(logData As String) As String
        Dim key As String = Application.Factory.GetStringKey
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim fldr As String = Date.Today.ToString("MMyyyy")
            Dim filepath As String = "LogData\" + fldr + "\" + key + ".txt"
            DataFiles.SaveStringToFile(logData, filepath)
            Return filepath
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Convert.ToString turns Nothing into "", and single quotes are doubled for use inside a
    ''' quoted SQL literal.
    ''' </summary>
    Private Function SqlText(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Truncates to at most len characters; null or empty input gives "".
    ''' </summary>
    Private Function StringLimit(str As String, len As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        If str.Length > len Then
            Return str.Substring(0, len)
        End If
        Return str

    End Function

End Class
