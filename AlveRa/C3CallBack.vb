' A form that records one diary entry for a contact and adds extra records that depend on a
' numeric option, where 0 is a call back and 1 to 6 are the kinds named in sText. A constructor
' picks the data object and the option. Load fills the name, notes, user list and descriptor list.
' Button1_Click builds and adds the diary row, then runs that option's calendar, journal, log or
' SQL insert work and tells the diary it changed. DateTimePicker1 holds the event time, and
' DateTimePicker2 holds a reminder kept a chosen number of minutes ahead of it. Style picks a
' gradient brush, and OnPaintBackground uses it.
#Region " Imports "

Imports System.Drawing.Drawing2D

#End Region ' Imports

Public Class C3CallBack

#Region " Class Level Variables "

    ''' <summary>
    ''' Chooses the label text, the row's Type and Icon, and which follow-up records Button1_Click
    ''' writes; 0 means call back.
    ''' </summary>
    Private iDiaryOption As Integer
    ''' <summary>
    ''' Indexed by iDiaryOption. Entry 0 is empty because Load only replaces the label when the
    ''' option is not 0, so entries 1 to 6 match the Select Case branches.
    ''' </summary>
    Private sText() As String = {"", "Create an Interview Date Entry", _
                                 "Create Start Date Entry", "Create Birthday Reminder", "Action Item", "Arrange Meeting", "APC Booking"}
    Private alEntryId As New System.Collections.ArrayList
    Private sContactId As String
    ''' <summary>
    ''' Starts as the login name in Load and then follows the ComboBox1 selection; it becomes the
    ''' diary Username except in the IsBraviVan option 6 branch.
    ''' </summary>
    Private sUser As String
    ''' <summary>
    ''' Minutes before the event, indexed by ComboBox2.SelectedIndex. For example, index 2 gives 30,
    ''' so an event at 14:00 gets a 13:30 reminder.
    ''' </summary>
    Private iReminder() As Integer = {5, 15, 30, 60, 120, 180, 240, 300}
    ''' <summary>
    ''' Set per option in Button1_Click and appended to the Subject and the log text; it is empty
    ''' for meetings.
    ''' </summary>
    Private sLogMessage As String

    ''' <summary>
    ''' Holds the event time captured when OK is pressed, which callers read through DateSelected.
    ''' </summary>
    Private eventDate As DateTime

    'Interface variables
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private drContact As DataRow
    Private dtDiary As DataTable

    ''' <summary>
    ''' Stays Nothing when no UI style is set, and then OnPaintBackground falls back to the default
    ''' painting.
    ''' </summary>
    Private fillBrush As LinearGradientBrush

#End Region ' Class Level Variables

#Region " Constructors "

    ''' <summary>
    ''' Used with the active document's data object. The cast throws if DataObject is not a
    ''' BusinessComponent.
    ''' </summary>
    Sub New(ByVal Id As String, ByVal DiaryOption As Integer)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Check for UI Style 
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Style(RSObjectModel.Application.UIStyle)


        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet()
        sContactId = Id
        iDiaryOption = DiaryOption

    End Sub

    ''' <summary>
    ''' Call-back-only constructor. It takes a data object from the factory, forces option 0, and
    ''' unticks and disables CheckBox1 so no log entry is made on save.
    ''' </summary>
    Sub New(ByVal Id As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Check for UI Style 
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Style(RSObjectModel.Application.UIStyle)

        Datasource = RSObjectModel.Application.Factory.GetDataObject()
        dsData = Datasource.GetDataSet()
        If Datasource.FindContact(Id) Is Nothing Then
            Me.Close()
        End If
        sContactId = Id
        iDiaryOption = 0
        CheckBox1.Checked = False
        CheckBox1.Enabled = False


    End Sub

#End Region  ' Constructors

    Public ReadOnly Property DateSelected() As DateTime
        Get
            Return eventDate
        End Get
    End Property

    ''' <summary>
    ''' Finds the contact row by key and closes the form if none exists. Any exception is shown in a
    ''' message box, and the form stays open with whatever was filled so far.
    ''' </summary>
    Private Sub C3CallBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            drContact = Datasource.ContactsTable.Rows.Find(sContactId)
            If drContact Is Nothing Then
                Me.Close()
                Return
            End If
            TextBox1.Text = drContact.Item("DisplayName").ToString
            sUser = RRdata.sLogInName
            dtDiary = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable")

            ' Only options 0 and 6 prefill the notes. A call back is stamped with today's date in
            ' dd MMM yyyy form, followed by two blank lines so typing starts below it.
            Select Case iDiaryOption
                Case 0
                    TextBox2.Text = "Call Back created " & Date.Today.ToString("dd MMM yyyy") & Environment.NewLine & Environment.NewLine
                Case 5
                    TextBox2.Text = ""

                Case 6
                    TextBox2.Text = "APC booking"

                Case Else
                    TextBox2.Text = ""
            End Select

            ' Get user record
            Dim dvUsers As New DataView(CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Users"))
            dvUsers.Sort = "Username ASC"

            ' Set combo box data items
            For Each drv As DataRowView In dvUsers
                ComboBox1.Items.Add(drv.Item("Username").ToString)
            Next

            dvUsers.Dispose()
            ' With the IsBraviVan setting and option 6, the combo defaults to a fixed name;
            ' otherwise it defaults to the logged-in user. Button1_Click uses the same test to
            ' decide the saved Username.
            If CType(RSObjectModel.Application.Settings, Settings).IsBraviVan And iDiaryOption = 6 Then
                Me.ComboBox1.Text = "Jordan Fielding"
            Else
                Me.ComboBox1.Text = sUser
            End If

            ' For any option other than call back, the label is replaced and CheckBox2 is hidden,
            ' so only call backs can choose Type 4.
            If Not iDiaryOption = 0 Then
                Me.Label1.Text = sText(iDiaryOption)
                Me.CheckBox2.Visible = False
            End If

            If CBool(RSObjectModel.Application.Settings.CallBackReminders()) Then
                Me.CheckBox3.Checked = True
            End If

            ' The descriptor combo is enabled only when the diary table has a Descriptor column,
            ' and Button1_Click uses the same check before writing that column.
            If dtDiary.Columns.Contains("Descriptor") Then
                Me.ComboBox3.Enabled = True

                Dim dvCallBackDescriptors As DataView = RSObjectModel.Application.Factory.getMenuSource.CallBackDescriptors()
                dvCallBackDescriptors.Sort = "StatusValue ASC"
                For Each drv As DataRowView In dvCallBackDescriptors
                    Me.ComboBox3.Items.Add(drv("StatusValue").ToString)

                Next
                dvCallBackDescriptors.Dispose()
            Else
                Me.ComboBox3.Enabled = False
            End If

            Me.Button1.Select()


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Matches the style string by prefix, and the first match wins. The brush covers
    ''' ClientRectangle as it is when the constructor runs, after InitializeComponent has sized the
    ''' form.
    ''' </summary>
    Private Sub Style(ByVal Style As String)

        If Style.StartsWith("O") Then
            ' Office style 
            fillBrush = New LinearGradientBrush(ClientRectangle, Color.FromArgb(&HFFB8CDF5), SystemColors.ControlLightLight, LinearGradientMode.Vertical)
            Return
        End If
        If Style.StartsWith("ID") Then
            ' Whidbey style 
            fillBrush = New LinearGradientBrush(ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)
            Return
        End If
        If Style.StartsWith("Si") Then
            ' Silver style 
            fillBrush = New LinearGradientBrush(ClientRectangle, Color.Silver, Color.White, LinearGradientMode.Vertical)
            Return
        End If
        If Style.StartsWith("Bl") Then
            ' Blue style 
            fillBrush = New LinearGradientBrush(ClientRectangle, Color.DimGray, SystemColors.ControlLightLight, LinearGradientMode.Vertical)
            Return
        End If

        ' Default style 
        fillBrush = New LinearGradientBrush(ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)


    End Sub

    ''' <summary>
    ''' Sets a fresh key, date, user and contact, fills Type and Icon per option, adds the row to
    ''' dtDiary, then runs the option's extra work. On an exception it shows the error, sets Cancel
    ''' and returns without closing. Finally clears Datasource in both the success and failure
    ''' paths.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.DialogResult = DialogResult.OK
            Dim drDiary As DataRow = dtDiary.NewRow()

            ' Column 0 is the row key. Case 5 later uses it as the DiaryItemId, and case 6 uses it
            ' to find this row again.
            drDiary.Item(0) = RSObjectModel.Application.Factory.GetStringKey()
            drDiary.Item("ItemDate") = DateTimePicker1.Value
            ' Add user name
            If CType(RSObjectModel.Application.Settings, Settings).IsBraviVan And iDiaryOption = 6 Then
                drDiary.Item("Username") = Me.ComboBox1.Text
            Else
                drDiary.Item("Username") = sUser
            End If

            drDiary.Item("ContactId") = sContactId
            eventDate = Me.DateTimePicker1.Value

            ' Set up different options
            Select Case iDiaryOption
                Case 0      ' Call Back
                    ' CheckBox2 is visible only for call backs; ticking it stores Type 4 instead
                    ' of 3.
                    If CheckBox2.Checked Then
                        drDiary.Item("Type") = 4
                    Else
                        drDiary.Item("Type") = 3
                    End If

                    sLogMessage = "Call Back on "
                    drDiary.Item("Icon") = 3        ' Call back calendar icon

                Case 1      ' interview
                    drDiary.Item("Type") = 5
                    sLogMessage = "Interview "
                    drDiary.Item("Icon") = 1        ' Telephone icon

                Case 2      ' Job start 
                    drDiary.Item("Type") = 6
                    sLogMessage = "Job start "
                    drDiary.Item("Icon") = 4        ' Start job icon

                Case 3      'Birthday
                    drDiary.Item("Type") = 0
                    sLogMessage = "Birthday reminder "
                    drDiary.Item("Icon") = 0        ' Birthday cake icon

                Case 4      ' Action item
                    drDiary.Item("Type") = 8
                    sLogMessage = "Action Item"
                    drDiary.Item("Icon") = 5

                Case 5      ' Arrange Meeting
                    drDiary.Item("Type") = 10
                    sLogMessage = ""
                    drDiary.Item("Icon") = 2        ' Meeting Icon

                Case 6      ' APC booking
                    drDiary.Item("Type") = 0
                    sLogMessage = "APC booking"
                    drDiary.Item("Icon") = 1
                    drDiary.Item("UserId") = RRdata.userId

            End Select


            If dtDiary.Columns.Contains("Descriptor") Then
                drDiary.Item("Descriptor") = Me.ComboBox3.Text
            End If

            If dtDiary.Columns.Contains("RegDate") Then
                drDiary.Item("RegDate") = System.DateTime.Now

            End If
            ' This line is appended after the option's setup, so "Entered by" appears in the row
            ' Text and also in any calendar body or log text built later from TextBox2.
            TextBox2.Text &= Environment.NewLine & "Entered by " & RSObjectModel.Application.LoginName


            ' Stores the time as a five-character HH:mm string, for example 09:05.
            drDiary.Item("Time") = DateTimePicker1.Value.ToString("HH:mm").Substring(0, 5)
            ' The subject is the contact's display name, a space, then the option's log text.
            drDiary.Item("Subject") = TextBox1.Text & " " & sLogMessage
            drDiary.Item("Text") = TextBox2.Text
            drDiary.Item("TaskCompleted") = False
            If CheckBox3.Checked Then ' Reminder check
                drDiary.Item("Reminder") = DateTimePicker2.Value
            Else
                drDiary.Item("Reminder") = System.DBNull.Value
            End If

            drDiary.EndEdit()
            dtDiary.Rows.Add(drDiary)
            ' For meetings, the row is accepted so it is no longer marked as Added in the table;
            ' case 5 writes it to the database with its own INSERT.
            If iDiaryOption = 5 Then drDiary.AcceptChanges()

            ' Rebuilds the event time with seconds dropped; for example, 14:37:52 on the picker
            ' becomes 14:37:00.
            Dim dTemp As DateTime = DateTimePicker1.Value.Date
            dTemp = dTemp.AddHours(DateTimePicker1.Value.Hour)
            dTemp = dTemp.AddMinutes(DateTimePicker1.Value.Minute)
            Select Case iDiaryOption
                Case 0      'Callback

                    ' Add the entry to the outlook calendar 
                    If CheckBox4.Checked Then
                        RRdata.DiaryData.AddCallBackToOutlook(dTemp, "Call Back: " & drContact.Item("DisplayName").ToString, _
                            TextBox2.Text & Environment.NewLine & "Work Tel:  " & drContact.Item("WorkTel").ToString & _
                             Environment.NewLine & "Mobile Tel:  " & drContact.Item("MobileTel").ToString, ComboBox1.Text)
                    End If
                    ' Add the journal entry 
                    Dim dr As DataRow = Datasource.AddJournalEntry(RRdata.JournalEvent.CallBack, 7)
                    dr.Item("EntityId") = sContactId
                    dr.Item("Name") = drContact.Item("DisplayName").ToString
                    dr.Item("Text") = "Call back on " & DateTimePicker1.Value.ToString("dd/MM/yyyy")
                    dr.EndEdit()
                    If CheckBox1.Checked Then
                        ' The log message is passed as typed; CreateLog quotes it itself.
                        Datasource.CreateLog(0, sContactId, sLogMessage & " " & dTemp.ToString("dd MMM yyyy HH:mm"), TextBox2.Text, 1, System.DateTime.Now, "")
                    End If




                Case 4       ' Action Item
                    ' Create log entry
                    If CheckBox1.Checked Then
                        ' This log text uses dd/MM/yyyy HH:mm, unlike the call back's dd MMM yyyy
                        ' HH:mm.
                        Datasource.CreateLog(0, sContactId, sLogMessage & " " & dTemp.ToString("dd/MM/yyyy HH:mm"), TextBox2.Text, 1, System.DateTime.Now, "")
                    End If

                    ' Add the entry to the outlook calendar 
                    If CheckBox4.Checked Then
                        ' This passes the full picker value rather than dTemp, so any seconds are
                        ' kept.
                        RRdata.DiaryData.AddCallBackToOutlook(DateTimePicker1.Value, "Action Item: " & drContact.Item("DisplayName").ToString, _
                              TextBox2.Text & Environment.NewLine & "Work Tel:  " & drContact.Item("WorkTel").ToString & _
                               Environment.NewLine & "Mobile Tel:  " & drContact.Item("MobileTel").ToString, ComboBox1.Text)
                    End If
                Case 5      ' meeting arranged
                    ' A meeting is always added to the calendar whatever CheckBox4 says, with the
                    ' descriptor in brackets in the subject.
                    RRdata.DiaryData.AddToOutlook(dTemp, "Meeting: [" & Me.ComboBox3.Text & "] " & drContact.Item("DisplayName").ToString, _
                                                  TextBox2.Text & Environment.NewLine & "Work Tel:  " & drContact.Item("WorkTel").ToString, 1)

                    If CheckBox1.Checked Then
                        ' CreateLog returns the new log id. The matching LogItems row then gets
                        ' CompanyId set to the diary key, which links the log item to this diary
                        ' entry.
                        Dim sRefId As String = Datasource.CreateLog(0, sContactId, "Meeting Arranged " & dTemp.ToString("dd MMM yyyy HH:mm") & " [" & Me.ComboBox3.Text & "] " & TextBox2.Text, TextBox2.Text, 13, System.DateTime.Now, "")
                        Dim drLog As DataRow = dsData.Tables("LogItems").Rows.Find(sRefId)
                        If Not drLog Is Nothing Then
                            drLog.Item("CompanyId") = drDiary.Item(0).ToString
                            drLog.EndEdit()
                        End If


                    End If
                    ' Dates are formatted as yyyy-MM-dd strings for the SQL text. ItemDate takes
                    ' the chosen day, and RegDate takes today.
                    Dim dtDate As String = DateTimePicker1.Value.ToString("yyyy-MM-dd")
                    Dim sdate As String = Date.Today.ToString("yyyy-MM-dd")
                    Dim Remind As String


                    If CheckBox3.Checked Then
                        ' The reminder is quoted with seconds forced to zero, for example
                        ' '...T13:30:00'; an unticked reminder becomes the bare word NULL.
                        Remind = "'" & DateTimePicker2.Value.ToString("yyyy-MM-ddTHH:mm:00") & "'"
                    Else
                        Remind = "NULL"

                    End If
                    ' Both strings stay empty unless the Descriptor column exists. Placeholder
                    ' {10} goes in the column list and {7} in the values, each right after Icon,
                    ' so they line up.
                    Dim sDescCol As String = ""
                    Dim sDescVal As String = ""
                    If dtDiary.Columns.Contains("Descriptor") Then
                        sDescCol = ", Descriptor"
                        ' Each single quote is doubled inside the SQL literal, so a value with one
                        ' apostrophe gets two.
                        sDescVal = ",'" & drDiary.Item("Descriptor").ToString.Replace("'", "''") & "'"
                    End If
                    ' Type 10 and Icon 2 are the same values the meeting branch set on the row.
                    ' ItemDate is date only because the time is held in Time. RegDate is today's
                    ' date rather than Now. With no reminder, {9} is NULL, so the column is left
                    ' null.
                    Dim sInsert As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Subject, Text, Type, ContactId, Username, Icon{10}, RegDate, Reminder)" & vbCrLf &
                                "                                Values('{0}','{1}','{2}', '{3}', '{4}',10,'{5}','{6}',2{7},'{8}',{9})", drDiary.Item(0).ToString.Replace("'", "''"), dtDate,
                                drDiary.Item("Time"), drDiary.Item("Subject").ToString.Replace("'", "''"), drDiary.Item("Text").ToString.Replace("'", "''"), sContactId.Replace("'", "''"), drDiary.Item("Username").ToString.Replace("'", "''"),
                                sDescVal, sdate, Remind, sDescCol)
                    ' A failed insert is shown but does not cancel the dialog, and the row added
                    ' to dtDiary earlier stays there.
                    Try
                        Cursor.Current = Cursors.WaitCursor
                        RRdata.DataSave.SQLNonQuery(sInsert)
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    Finally
                        Cursor.Current = Cursors.Default
                    End Try



                Case 6      ' create an APC booking
                    Dim DRnew As DataRow
                    Dim newRow As DataRow
                    ' Finds the row just added by its key and copies all its values into a new row
                    ' with a new key and the login name as Username. Option 6 therefore leaves two
                    ' diary rows, one for the chosen user and one for the logged-in user.
                    DRnew = dtDiary.Rows.Find(drDiary(0).ToString)
                    newRow = dtDiary.NewRow
                    newRow.ItemArray = DRnew.ItemArray.Clone
                    newRow.Item(0) = RSObjectModel.Application.Factory.GetStringKey()
                    newRow.Item("Username") = RSObjectModel.Application.LoginName
                    dtDiary.Rows.Add(newRow)


                    ' Create log entry
                    If CheckBox1.Checked Then
                        Datasource.CreateLog(0, sContactId, "APC Booking " & DateTimePicker1.Value.ToString("dd MMM yyyy HH:mm") & " [" & Me.ComboBox3.Text & "] " & TextBox2.Text, TextBox2.Text, 13, System.DateTime.Now, "")
                    End If
                    ' The journal entry records the event time, the contact, and text built from
                    ' the descriptor and notes. Quotes are doubled only in this journal text.
                    Dim journaldr As DataRow = Datasource.AddJournalEntry(51, 0)
                    journaldr("EventDate") = DateTimePicker1.Value
                    journaldr("EntityId") = sContactId
                    journaldr("Text") = "APC Booking " & DateTimePicker1.Value.ToString("dd/MM/yyyy HH:mm") & " [" & Me.ComboBox3.Text & "] " & TextBox2.Text.Replace("'", "''")
                    journaldr("Name") = ComboBox1.Text
                    journaldr("RegDate") = System.DateTime.Now
                    journaldr.EndEdit()

            End Select

            ' Tells the diary to refresh after all of this option's records have been written.
            If Not RRdata.DiaryData Is Nothing Then
                RRdata.DiaryData.OnDiaryUpdated()
            End If
        Catch ex As System.Exception
            MessageBox.Show("Cannot make diary entry " & ex.ToString)
            Me.DialogResult = DialogResult.Cancel
            Return
        Finally
            Datasource = Nothing
        End Try

        ' Reached only when no exception occurred.
        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub

    ''' <summary>
    ''' Cancels without adding any row.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Datasource = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Paints the gradient over the whole client area when a style brush exists; otherwise it uses
    ''' the base painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        If fillBrush Is Nothing Then
            MyBase.OnPaintBackground(pevent)
            Return
        End If
        pevent.Graphics.FillRectangle(fillBrush, 0, 0, ClientSize.Width, ClientSize.Height)
    End Sub

    ''' <summary>
    ''' A chosen user is written as Username on save, except in the IsBraviVan option 6 branch.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        sUser = ComboBox1.Text
    End Sub

    ''' <summary>
    ''' Resets the reminder to the event time first, then subtracts the minutes chosen in ComboBox2.
    ''' With no choice there, it uses the settings' ReminderTime instead and ignores any error from
    ''' doing so.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        DateTimePicker2.Value = DateTimePicker1.Value
        If Not ComboBox2.Text = "" Then
            DateTimePicker2.Value = DateTimePicker1.Value.AddMinutes(-iReminder(ComboBox2.SelectedIndex))
        Else
            ' The double negative means this runs only when the CallBackReminders setting is on
            ' and CheckBox3 is ticked.
            If Not (Not RSObjectModel.Application.Settings.CallBackReminders() Or Not CheckBox3.Checked) Then
                Try
                    DateTimePicker2.Value = DateTimePicker1.Value.AddMinutes(-RSObjectModel.Application.Settings.ReminderTime)
                    CheckBox3.Checked = True
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing an offset sets the reminder before the event and ticks CheckBox3, so Button1_Click
    ''' saves it.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        DateTimePicker2.Value = DateTimePicker1.Value.AddMinutes(-iReminder(ComboBox2.SelectedIndex))
        CheckBox3.Checked = True

    End Sub

End Class
