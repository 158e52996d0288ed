' Records an activity log for one or more items and writes it to the LogItems table, with an
' optional long text body. The constructors capture the time, the user and a month folder name.
' They also query the table's columns to pick one of three ways to store the text body.
' LogOtherItem adds more items that share the same subject, user and text. SaveLogs stores the
' text first and passes the returned reference to Save, which inserts one row per item. The thread
' culture is switched to en-US only while dates are formatted, and is always restored.
Imports System.Globalization
Imports System.Threading


Public Class Log
    Dim dsdata As DataSet
    ''' <summary>
    ''' Holds "LogDataPath", "LogDataId" or "" as found by GetLogDataStoreField. It chooses both the
    ''' storage routine in SaveLogData and the extra column that Save writes.
    ''' </summary>
    Dim logDataField As String = ""
    ''' <summary>
    ''' A two-digit month followed by a four-digit year, taken when the log is constructed.
    ''' SaveToBlob uses it as a subfolder name.
    ''' </summary>
    Dim monthFolder As String
    Private logItemId1 As String
    Private logDate1 As Date
    Private subject1 As String = ""
    Private shortUser1 As String = ""
    Private userId1 As String
    Private icon1 As Integer

    Private tag1 As Integer
    Private logData1 As String = ""
    Private highLight1 As Integer
    Private companyId1 As String
    Private isNew As Boolean = True
    ''' <summary>
    ''' One entry per logged item, each with its own generated key. Save inserts one row per entry,
    ''' and SaveToBlob names its file after the first entry's key.
    ''' </summary>
    Private itemsLogged As New List(Of LogParams)
    ''' <summary>
    ''' Keys of the LogData chunk rows written by SaveData. CreateLogIndexes reads them afterwards
    ''' to link the chunks to each item.
    ''' </summary>
    Private logDataEntries As New List(Of String)

    Dim thisThread As System.Threading.Thread
    Dim originalCulture As CultureInfo


    ''' <summary>
    ''' No item is registered here, so LogOtherItem must be called before saving or Save inserts no
    ''' rows.
    ''' </summary>
    Public Sub New()
        LogDate = System.DateTime.Now
        ShortUser = RSObjectModel.Application.ShortUser
        UserId = RRdata.userId
        icon1 = Icon
        tag1 = 0
        SetMonthFolder()
        ' Each construction runs a schema query against the database.
        logDataField = GetLogDataStoreField()
    End Sub

    Public Sub New(ItemId As String, tp As Integer, icon As Integer)
        LogDate = System.DateTime.Now
        ShortUser = RSObjectModel.Application.ShortUser
        UserId = RRdata.userId
        icon1 = icon
        tag1 = 0
        ' The generated key becomes this item's LogItemId.
        Dim itm As New LogParams(RSObjectModel.Application.Factory.GetStringKey, ItemId, tp)
        itemsLogged.Add(itm)
        SetMonthFolder()
        logDataField = GetLogDataStoreField()
    End Sub

    Public Property LogItemId As String
        Get
            Return logItemId1
        End Get
        Set(value As String)
            logItemId1 = value
        End Set
    End Property

    Public Property LogDate As Date
        Get
            Return logDate1
        End Get
        Set(value As Date)
            logDate1 = value
        End Set
    End Property

    Public Property Subject As String
        Get
            Return subject1
        End Get
        Set(value As String)
            subject1 = value
        End Set
    End Property

    Public Property ShortUser As String
        Get
            Return shortUser1
        End Get
        Set(value As String)
            shortUser1 = value
        End Set
    End Property

    Public Property UserId As String
        Get
            Return userId1
        End Get
        Set(value As String)
            userId1 = value
        End Set
    End Property

    Public Property Icon As Integer
        Get
            Return icon1
        End Get
        Set(value As Integer)
            icon1 = value
        End Set
    End Property

    Public Property Tag As Integer
        Get
            Return tag1
        End Get
        Set(value As Integer)
            tag1 = value
        End Set
    End Property

    Public Property LogData As String
        Get
            Return logData1
        End Get
        Set(value As String)
            logData1 = value
        End Set
    End Property

    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(value As String)
            companyId1 = value
        End Set
    End Property

    Public Property Highlight As Integer
        Get
            Return highLight1
        End Get
        Set(value As Integer)
            highLight1 = value
        End Set
    End Property

    Private Sub SetMonthFolder()
        ' The current culture is kept so the Finally block can put it back. en-US makes sure the
        ' year is taken from the Gregorian calendar.
        thisThread = System.Threading.Thread.CurrentThread
        originalCulture = thisThread.CurrentCulture
        Try
            thisThread.CurrentCulture = New CultureInfo("en-US")
            monthFolder = DateTime.Today.ToString("MMyyyy")
        Catch ex As Exception
        Finally
            ' Any error is swallowed, and monthFolder then stays Nothing.
            thisThread.CurrentCulture = originalCulture

        End Try


    End Sub

    Private Function GetLogDataStoreField() As String
        ' Lists the column names of LogItems to see which log-text storage the schema supports.
        Dim sql As String = "select column_name from information_schema.Columns Where Table_Name = 'LogItems'"

        Dim ds As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)
        Dim filename As String = ""

        For Each row As DataRow In ds.Rows
            ' LogDataPath wins at once, even if LogDataId also exists. LogDataId is used only when
            ' LogDataPath is absent, and "" is returned when neither column exists.
            If String.Equals(row(0).ToString.ToLower, "logdatapath") Then
                Return "LogDataPath"
            End If

            If String.Equals(row(0).ToString.ToLower, "logdataid") Then
                filename = "LogDataId"
            End If

        Next

        ds.Dispose()

        Return filename


    End Function

    ''' <summary>
    ''' The extra item shares subject, date, user and log text with every other item in this log.
    ''' </summary>
    Public Sub LogOtherItem(ByVal ItemId As String, ByVal tp As Integer)
        Dim itm As New LogParams(RSObjectModel.Application.Factory.GetStringKey, ItemId, tp)
        itemsLogged.Add(itm)
    End Sub

    Public Sub SaveLogs()
        Dim logDataRef As String = ""
        ' The text is stored before any rows so that Save can write its reference into them.
        If Not String.IsNullOrEmpty(Me.LogData) Then
            logDataRef = SaveLogData()
        End If
        Save(logDataRef)
    End Sub

    'When bedo object has not been saved.
    Public Sub SaveLogs(ByRef bedo As BusinessComponent)
        ' Adds the log rows to the business object's own LogItems table and then calls Save. If
        ' SaveLogsViaBedo is set, the rows stay Added so the business object persists them, and
        ' Save does nothing. Otherwise AcceptChanges marks them unchanged so they are not inserted
        ' twice, and Save writes them by SQL.
        Dim tb As DataTable = bedo.GetDataSet.Tables("LogItems")
        Dim row As DataRow

        Dim logDataRef As String = ""
        If Not String.IsNullOrEmpty(Me.LogData) Then
            logDataRef = SaveLogData()
        End If

        For Each itm As LogParams In itemsLogged

            row = tb.NewRow
            ' The first column is assumed to be the key column.
            row.Item(0) = itm.LogItemId
            row.Item("ItemId") = itm.ItemId
            ' These rows take the current time, icon 3 and the application's user, not this
            ' object's LogDate, Icon and ShortUser.
            row.Item("LogDate") = Date.Now()
            row.Item("Subject") = Me.Subject
            row.Item("Type") = itm.LogType
            row.Item("ShortUser") = RSObjectModel.Application.ShortUser
            row.Item("Icon") = 3

            If String.IsNullOrEmpty(Me.LogData) Then
                row.Item("HasLogData") = False
            Else
                row.Item("HasLogData") = True
                If tb.Columns.Contains("LogDataId") Then
                    row.Item("LogDataId") = logDataRef
                End If
                If tb.Columns.Contains("LogDatapath") Then
                    row.Item("LogDatapath") = logDataRef
                End If
            End If

            row.Item("UserId") = Me.UserId
            row.Item("Tag") = DBNull.Value
            row.Item("Highlight") = 0
            row.Item("CompanyId") = ""
            row.EndEdit()
            tb.Rows.Add(row)
            If Not RSObjectModel.Application.Settings.SaveLogsViaBedo Then
                row.AcceptChanges()
            End If

        Next

        Save(logDataRef)

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal. A null value becomes
    ''' an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    Private Sub Save(logDataRef As String)

        If Not RSObjectModel.Application.Settings.SaveLogsViaBedo Then
            Dim hasLogdata As Boolean = False
            If Not String.IsNullOrEmpty(Me.LogData) Then
                hasLogdata = True
            End If
            Try
                originalCulture = Threading.Thread.CurrentThread.CurrentCulture
                Cursor.Current = (Cursors.WaitCursor)
                Dim sql As String = "Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, " & _
                    "Icon, HasLogData, UserId, CompanyId) Values('{0}','{1}','{2}',N'{3}',{4},'{5}',{6},'{7}','{8}','{9}')"

                ' "CompanyId" and "')" each occur once, so the template gains a column and ends in
                ' '{9}','{10}'). With no storage column, the template keeps ten placeholders and
                ' String.Format ignores the eleventh argument.
                Select Case logDataField
                    Case "LogDataId"
                        sql = sql.Replace("CompanyId", "CompanyId, LogDataId").Replace("')", "','{10}')")
                    Case "LogDataPath"
                        sql = sql.Replace("CompanyId", "CompanyId, LogDataPath").Replace("')", "','{10}')")
                    Case Else
                        'Do nothing
                End Select

                ' en-US fixes the ":" time separator in the ISO-style date string. Seconds are
                ' always written as 00.
                Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

                For Each itm As LogParams In itemsLogged
                    ' hasLogdata is written as the text "True" or "False".
                    If Not RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, SqlText(itm.LogItemId), SqlText(itm.ItemId), _
                            Me.LogDate.ToString("yyyy-MM-ddTHH:mm:00"), _
                            Me.Subject.Replace("'", "''"), itm.LogType.ToString, SqlText(Me.ShortUser), Me.Icon.ToString, hasLogdata.ToString, _
                            SqlText(Me.UserId), SqlText(Me.CompanyId), SqlText(logDataRef.ToString))) Then

                        ' A failed insert shows a message, and the loop goes on with the next
                        ' item.
                        MessageBox.Show("Error saving log")
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = originalCulture
                Cursor.Current = (Cursors.Default)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Returns the reference written into each row. Chunked storage returns "" because its chunks
    ''' are linked through LogDataIndex rows instead.
    ''' </summary>
    Private Function SaveLogData() As String
        Select Case logDataField.ToLower
            Case "logdataid"
                Return SaveDirect()
            Case "logdatapath"
                Return SaveToBlob()
            Case ""
                SaveLogDataOriginal()
                Return ""
            Case Else
                MessageBox.Show("Logging error")
                Return ""
        End Select

    End Function
    Private Function SaveToBlob() As String
        ' A relative path of the form LogData\<month folder>.
        Dim blobStore As String = "LogData\" & monthFolder
        Try
            Cursor.Current = (Cursors.WaitCursor)
            ' A single file holds the text for all items, named after the first item's key. It
            ' throws if no item has been registered, and the Catch then returns "".
            Dim filename As String = blobStore & "\" & itemsLogged(0).LogItemId & ".txt"
            RRdata.DataFiles.SaveStringToFile(logData1, filename)
            Return filename
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = (Cursors.Default)
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Stores the whole text in one LogData row with sequence 0 and returns that row's new key.
    ''' </summary>
    Private Function SaveDirect() As String
        Try
            Dim logDataId As String = RSObjectModel.Application.Factory.GetStringKey
            Dim sql As String = "Insert Into LogData (LogDataId, Text, seqNo) Values('{0}',N'{1}',0)"
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, logDataId, logData1.Replace("'", "''")))

            Return logDataId
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function

    Private Sub SaveLogDataOriginal()
        SaveData()
        CreateLogIndexes()
    End Sub

    ''' <summary>
    ''' Splits the text into 3000-character chunks. With 7000 characters, chunks 0 and 1 hold 3000
    ''' each and chunk 2 holds the last 1000. With exactly 6000 characters, the loop stops at len
    ''' 3000 and the remainder gives chunk 1.
    ''' </summary>
    Private Sub SaveData()
        Dim txt As String
        Dim len As Integer = 0
        Dim seq As Integer = 0
        logDataEntries.Clear()

        Do While len + 3000 < logData1.Length
            txt = logData1.Substring(len, 3000)
            logDataEntries.Add(LogDataEntry(txt, seq))
            len += 3000
            seq += 1
        Loop

        If len < logData1.Length Then
            txt = logData1.Substring(len, logData1.Length - len)
            logDataEntries.Add(LogDataEntry(txt, seq))
        End If
    End Sub

    ''' <summary>
    ''' Each chunk gets its own key. On failure it returns "", and that value is still added to
    ''' logDataEntries.
    ''' </summary>
    Private Function LogDataEntry(ByRef text As String, ByVal seq As Integer) As String

        Try
            Cursor.Current = (Cursors.WaitCursor)
            Dim sql As String = "Insert Into LogData (LogDataId, Text, SeqNo) Values ('{0}',N'{1}',{2})"
            Dim logDataId As String = RSObjectModel.Application.Factory.GetStringKey
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, logDataId, text.Replace("'", "''"), _
                                seq.ToString))
            Return logDataId

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = (Cursors.Default)
        End Try

        Return ""

    End Function


    ''' <summary>
    ''' Inserts one index row for every pair of item and chunk. For example, 2 items with 3 chunks
    ''' give 6 rows.
    ''' </summary>
    Private Sub CreateLogIndexes()
        Try
            Dim sql As String = "Insert Into LogDataIndex(LogDataIndexId, LogItemId, LogDataId) Values ('{0}','{1}','{2}')"
            Dim logDataIndexId As String
            Cursor.Current = (Cursors.WaitCursor)
            For Each itm As LogParams In itemsLogged
                For Each id As String In logDataEntries

                    logDataIndexId = RSObjectModel.Application.Factory.GetStringKey

                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, logDataIndexId, itm.LogItemId, _
                                                    id.ToString))

                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = (Cursors.Default)
        End Try

    End Sub


End Class
