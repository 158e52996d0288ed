' Loads, edits, saves and deletes the text body of one log item. The item's row comes from the
' active document's "LogItems" table. The body can live in three places: a file named by
' LogDataPath, a single LogData row named by LogDataId, or several LogData chunks linked through
' LogDataIndex rows. The constructor must find the row before GetLogData or SaveData is called,
' because both work on drLog. Reads try each store in turn and fall back to the next. Writes pick
' a store from the columns the table actually has.
Imports System.Text
Imports System.Threading
Imports RSObjectModel

Public Class LogDataModel

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private logSubject1 As String
    Private logData1 As String
    Private hasLogData1 As Boolean
    Private logName1 As String
    Private itemId1 As String
    Private hasChanges1 As Boolean
    Private logDate As DateTime
    Private logId As String
    Private IsNew As Boolean
    ''' <summary>
    ''' Ids of the LogData chunk rows inserted by SaveLogData, consumed afterwards by CreateLogIndex
    ''' to build the index rows.
    ''' </summary>
    Private logDataEntries As New List(Of String)
    Private drLog As DataRow
    ''' <summary>
    ''' Six-digit month and year folder, set once in the constructor, that SaveToBlob uses to group
    ''' files by month.
    ''' </summary>
    Private monthFolder As String
    Private thisThread As Thread
    Private originalCulture As Globalization.CultureInfo


    Public ReadOnly Property ItemId As String
        Get
            Return itemId1
        End Get
    End Property


    Public Property LogSubject() As String
        Get
            Return logSubject1
        End Get
        Set(value As String)
            logSubject1 = value
        End Set
    End Property

    Public Property LogData() As String
        Get
            Return logData1
        End Get
        Set(value As String)
            logData1 = value
        End Set
    End Property

    Public Property HasLogData() As Boolean
        Get
            Return hasLogData1
        End Get
        Set(value As Boolean)
            hasLogData1 = value
        End Set
    End Property

    Public Property LogName() As String
        Get
            Return logName1
        End Get
        Set(value As String)
            logName1 = value
        End Set
    End Property
    Public Property ItemDate() As DateTime
        Get
            Return logDate
        End Get
        Set(value As DateTime)
            logDate = value
        End Set
    End Property

    Public Property HasChanges() As Boolean
        Get
            Return hasChanges1
        End Get
        Set(value As Boolean)
            hasChanges1 = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the log row by its primary key. If no row is found it shows a message and returns
    ''' early, so drLog stays Nothing and monthFolder stays unset.
    ''' </summary>
    Public Sub New(Id As String, newlog As Boolean)
        logId = Id
        IsNew = newlog
        Datasource = Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        drLog = dsData.Tables("LogItems").Rows.Find(logId)
        If drLog Is Nothing Then
            MessageBox.Show("Log not found")
            Exit Sub
        End If
        itemId1 = drLog.Item("ItemId").ToString
        thisThread = Thread.CurrentThread
        originalCulture = thisThread.CurrentCulture
        ' The culture is switched to en-US only while formatting, so monthFolder uses Gregorian
        ' digits whatever the user's culture. The Finally block restores the thread's original
        ' culture even if formatting throws.
        Try
            thisThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            monthFolder = Date.Today.ToString("MMyyyy")
        Catch ex As Exception

        Finally
            thisThread.CurrentCulture = originalCulture
        End Try

    End Sub

    ''' <summary>
    ''' Always resets logData1 to "" first, so when HasLogData is null or false the body reads as
    ''' empty. Otherwise it tries the file path, then the single LogData row, then the chunked rows,
    ''' and stops at the first source that reports success.
    ''' </summary>
    Public Sub GetLogData()
        Try
            logSubject1 = drLog.Item("Subject").ToString
            logDate = drLog.Item("LogDate")
            logData1 = ""
            If drLog.IsNull("HasLogData") Then Exit Sub
            If Not CBool(drLog.Item("HasLogData")) Then Exit Sub
            If drLog.Table.Columns.Contains("LogDataPath") Then
                If Not String.IsNullOrEmpty(drLog.Item("LogDataPath").ToString) Then
                    If GetLogDataFromBlob() Then Exit Sub
                End If
            End If
            If drLog.Table.Columns.Contains("LogDataId") Then
                If Not String.IsNullOrEmpty(drLog.Item("LogDataId").ToString) Then
                    If GetLogDataFromDB1() Then Exit Sub
                End If
            End If
            GetLogDataFromDB2()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the file read yields Nothing or throws, so GetLogData falls through to
    ''' the database sources.
    ''' </summary>
    Private Function GetLogDataFromBlob() As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            logData1 = DataFiles.GetFileAsString(drLog("LogDataPath").ToString)
            If LogData Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' When the referenced LogData row is missing, LogDataId is blanked in the in-memory row only.
    ''' Returning False then sends GetLogData on to the chunked lookup.
    ''' </summary>
    Private Function GetLogDataFromDB1() As Boolean

        Try
            Cursor.Current = Cursors.WaitCursor
            logData1 = ""
            ' Quotes inside values are doubled here and in every SQL string below, so each value
            ' stays inside its quoted literal.
            Dim dt As DataTable = Application.DataService.DataServer.SQLQuery("Select * from LogData Where LogDataId = '" + drLog("LogDataId").ToString.Replace("'", "''") + "'")
            If dt Is Nothing Then
                drLog("LogDataId") = ""
                Return False
            End If
            If dt.Rows.Count = 0 Then
                drLog("LogDataId") = ""
                Return False
            End If
            logData1 = dt.Rows(0)("Text").ToString
            dt.Dispose()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the body by joining every LogData chunk indexed to this log item. Chunks are
    ''' concatenated in SeqNo order, which is the reverse of how SaveLogData split them.
    ''' </summary>
    Private Sub GetLogDataFromDB2()

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sqlcmd As String = "Select LogData.LogDataId, LogData.Text, LogData.SeqNo FROM LogDataIndex INNER JOIN LogData ON LogDataIndex.LogDataId = LogData.LogDataId WHERE (LogDataIndex.LogItemId = N'" + logId.Replace("'", "''") + "' ) Order By SeqNo"
            Dim dt As DataTable = Application.DataService.DataServer.SQLQuery("LogData", sqlcmd)
            Dim dv As New DataView(dt)
            Dim sb As New StringBuilder
            For Each r As DataRowView In dv
                sb.Append(r("Text").ToString)
            Next
            logData1 = sb.ToString
            dt.Dispose()
            dv.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Writes the subject and the HasLogData flag both to the in-memory row and to the database.
    ''' The flag is True when the body is non-empty.
    ''' </summary>
    Public Sub SaveData()
        Try
            Cursor.Current = Cursors.WaitCursor
            drLog("Subject") = logSubject1
            drLog.EndEdit()
            drLog("HasLogData") = Not String.IsNullOrEmpty(logData1)
            drLog.EndEdit()
            ' Only log types above 4 refresh the owning item's last-update information, using the
            ' row's ItemId, Type and Icon.
            If CInt(drLog("Type")) > 4 Then
                Datasource.SetLastUpdate(drLog("ItemId").ToString, CInt(drLog("Type")), CInt(drLog("Icon")))
            End If
            Dim sql As String = "Update LogItems Set Subject = N'{0}', HasLogData ='{2}', Tag = '{3}' Where LogItemId = '{1}'"
            ' String.Format turns the Boolean into "True" or "False", and that text is what lands
            ' in the quoted HasLogData literal.
            Application.DataService.Datasave.SQLNonQuery(String.Format(sql, logSubject1.Replace("'", "''"), logId.Replace("'", "''"), Not String.IsNullOrEmpty(logData1), drLog("Tag").ToString.Replace("'", "''")))
            ' An existing log whose body is now empty has its path and id cleared and its chunk
            ' rows deleted, then returns without writing any body. A new log with an empty body
            ' skips this branch and continues to the store selection below.
            If String.IsNullOrEmpty(logData1) AndAlso Not IsNew Then
                If drLog.Table.Columns.Contains("LogDataPath") Then
                    drLog.Item("LogDataPath") = ""
                    Application.DataService.Datasave.SQLNonQuery(String.Format("Update LogItems Set LogDataPath='' Where LogItemId ='{0}'", logId.Replace("'", "''")))
                End If
                If drLog.Table.Columns.Contains("LogDataId") Then
                    drLog("LogDataId") = ""
                    Application.DataService.Datasave.SQLNonQuery(String.Format("Update LogItems Set LogDataId='' Where LogItemId ='{0}'", logId.Replace("'", "''")))
                End If
                DeleteLogDataRecords(drLog(0).ToString)
                Exit Sub
            End If
            ' The store is chosen by schema, not by where the body was read from. If a LogDataPath
            ' column exists, the body always goes to a file, even when it was previously held in
            ' LogData rows.
            If drLog.Table.Columns.Contains("LogDataPath") Then
                SaveToBlob()
                Exit Sub
            End If
            If drLog.Table.Columns.Contains("LogDataId") Then
                SaveDirect()
                Exit Sub
            End If
            SaveLogDataOriginal()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            drLog.EndEdit()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the path LogData\&lt;monthFolder&gt;\&lt;logId&gt;.txt. The path and HasLogData are
    ''' recorded in the row and the database even when the file write fails; in that case the user
    ''' is told and the text is placed on the clipboard instead.
    ''' </summary>
    Private Sub SaveToBlob()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim filepath As String = "LogData\" + monthFolder + "\" + logId + ".txt"
            Dim saved As Boolean = DataFiles.SaveStringToFile(logData1, filepath)
            drLog("HasLogData") = True
            drLog("LogDataPath") = filepath
            drLog.EndEdit()
            If Not saved Then
                MessageBox.Show("Failed to save log data to database - log data copied to clipboard")
                Clipboard.SetText(logData1)
            End If
            DataSave.SQLNonQuery(String.Format("Update LogItems Set LogDataPath= N'{1}', HasLogData='true' Where LogItemId ='{0}'", logId.Replace("'", "''"), filepath.Replace("'", "''")))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' If the row already points at a LogData record, that record's Text is overwritten. Otherwise
    ''' a new record is inserted with SeqNo 0 under a fresh key, and the key is stored both on the
    ''' row and in LogItems.
    ''' </summary>
    Private Sub SaveDirect()
        Try
            If Not String.IsNullOrEmpty(drLog.Item("LogDataId").ToString) Then
                Dim UpdateDataSQL As String = "Update LogData Set Text = N'{0}' Where LogDataId = '{1}'"
                Application.DataService.Datasave.SQLNonQuery(String.Format(UpdateDataSQL, logData1.Replace("'", "''"), drLog("LogDataId").ToString.Replace("'", "''")))
                Exit Sub
            End If
            Dim key As String = Application.Factory.GetStringKey
            drLog("LogDataId") = key
            Dim sql As String = "Insert Into LogData (LogDataId, Text, seqNo) Values('{0}',N'{1}',0)"
            Application.DataService.Datasave.SQLNonQuery(String.Format(sql, key, logData1.Replace("'", "''")))
            Dim updatesql As String = "Update LogItems Set LogDataId = '{0}' Where LogItemId = '{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(updatesql, key, logId.Replace("'", "''")))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: SaveLogData fills logDataEntries with the new chunk ids, and CreateLogIndex
    ''' then reads that list.
    ''' </summary>
    Private Sub SaveLogDataOriginal()

        SaveLogData()
        CreateLogIndex(drLog(0))
    End Sub

    ''' <summary>
    ''' First deletes the old chunks, then splits the body into 3000-character pieces with sequence
    ''' numbers. For a 7000-character body the loop inserts [0,3000) as seq 0 and [3000,6000) as seq
    ''' 1, then the remainder [6000,7000) as seq 2. For exactly 6000 characters the loop stops at
    ''' startPos 3000, and the remainder adds the second full chunk as seq 1, so no empty chunk is
    ''' written.
    ''' </summary>
    Private Sub SaveLogData()
        Dim i As Integer = 0
        Dim startPos As Integer = 0
        DeleteLogDataRecords(drLog(0).ToString)
        If Not String.IsNullOrEmpty(logData1) Then
            logDataEntries.Clear()
            While startPos + 3000 < logData1.Length

                logDataEntries.Add(LogDataEntry(logData1.Substring(startPos, 3000), i))
                startPos += 3000
                i += 1
            End While
            If startPos < logData1.Length Then
                logDataEntries.Add(LogDataEntry(logData1.Substring(startPos, logData1.Length - startPos), i))
            End If

        End If

    End Sub

    ''' <summary>
    ''' New logs have nothing stored yet, so nothing is deleted. Otherwise each LogData row named in
    ''' the index is removed first, then the index rows themselves. An early Exit Sub inside the Try
    ''' still runs the Finally that resets the cursor.
    ''' </summary>
    Private Sub DeleteLogDataRecords(logItemId As String)
        If IsNew Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = Application.DataService.DataServer.SQLQuery("Select LogDataId From LogDataIndex Where LogItemId='" + logItemId.Replace("'", "''") + "'")
            If dt.Rows.Count = 0 Then Exit Sub
            For Each r As DataRow In dt.Rows
                Application.DataService.Datasave.SQLNonQuery("Delete From LogData Where LogDataId='" + r(0).ToString.Replace("'", "''") + "'")
            Next

            Application.DataService.Datasave.SQLNonQuery("Delete From LogDataIndex Where LogItemId = '" & logItemId.Replace("'", "''") + "'")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Inserts one chunk under a freshly generated key and returns that key. It returns "" if the
    ''' insert throws.
    ''' </summary>
    Private Function LogDataEntry(ByRef text As String, seq As Integer) As String
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim logdatsql As String = "Insert Into LogData (LogDataId, Text, SeqNo) Values ('{0}',N'{1}',{2})"
            Dim id As String = Application.Factory.GetStringKey
            Application.DataService.Datasave.SQLNonQuery(String.Format(logdatsql, id, text.Replace("'", "''"), seq.ToString))
            Return id
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Writes one LogDataIndex row, with its own new key, for each chunk id collected in
    ''' logDataEntries, linking the chunk to the log item.
    ''' </summary>
    Private Sub CreateLogIndex(LogItemId As String)

        Dim indexsql As String = "Insert Into LogDataIndex(LogDataIndexId, LogItemId, LogDataId) Values ('{0}','{1}','{2}')"

        If Not String.IsNullOrEmpty(logData1) Then
            Try
                Cursor.Current = Cursors.WaitCursor
                For Each entryId As String In logDataEntries
                    Dim key As String = Application.Factory.GetStringKey
                    Application.DataService.Datasave.SQLNonQuery(String.Format(indexsql, key, LogItemId.Replace("'", "''"), entryId.ToString.Replace("'", "''")))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removes only the file named by LogDataPath; the LogItems row and any LogData or index rows
    ''' are not touched here.
    ''' </summary>
    Public Sub DeleteLog()
        Try
            If drLog.Table.Columns.Contains("LogDataPath") Then
                If Not String.IsNullOrEmpty(drLog("LogDataPath").ToString) Then
                    DataFiles.DeleteFile(drLog("LogDataPath").ToString)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub CloseDown()
        Datasource = Nothing
        dsData = Nothing
    End Sub
End Class
