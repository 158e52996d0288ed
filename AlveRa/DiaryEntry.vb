' A dialog that edits one row of the shared diary table, found by its id, through controls bound
' to that row. Load finds the row in a filtered view, binds the controls, and fills the user and
' descriptor lists. It attaches the time, reminder and date change handlers only at the end, after
' the bindings have filled the controls. Those handlers keep Reminder at the same offset from
' ItemDate as the item moves. OK writes the time and saves the table, Cancel deletes a new row or
' rolls back pending edits, and Delete marks the row with the user name "Deleted"; each of these
' detaches the handlers before closing.
Imports System.Drawing.Drawing2D
Public Class DiaryEntry
    Private sEntryId As String
    Private sCurrentDiary As String
    Private drRow As DataRowView
    Private dvDiary As New DataView
    Private dMidnight As DateTime
    Private bNewRow As Boolean

    ''' <summary>
    ''' Minutes before the item for each reminder choice, indexed by ComboBox2.SelectedIndex; index
    ''' 2 sets the reminder 60 minutes before ItemDate.
    ''' </summary>
    Private iReminder() As Integer = {15, 30, 60, 120, 180, 240, 300}

    ''' <summary>
    ''' Indexed by the row's numeric Type, so Type must lie from 0 to 10; Type 2 titles the form
    ''' "Diary - Task", and 3 and 4 are the call back types.
    ''' </summary>
    Private sEntryType() As String = {"Appointment", "Event", "Task", "Call Back", "Priority Call Back", "Interview", "Job Start", "Birthday Reminder", "Action Item", "Other", "Meeting"}
    Private iCurrentPosition As Integer

    Private nullDate As DateTime = DateTime.Parse("01/01/2000")
    ''' <summary>
    ''' Owned by the form: Style replaces it, OnPaintBackground paints with it, and the Disposed
    ''' handler releases it.
    ''' </summary>
    Private fillBrush As LinearGradientBrush

    ''' <summary>
    ''' Stays at nullDate unless OK writes a time, after which it holds the saved date and time.
    ''' </summary>
    Public itemDate As DateTime
    Public Property NewDate As DateTime = Nothing
    ''' <summary>
    ''' Loaded only when the row's Icon index is 13.
    ''' </summary>
    Public Property originalDate As DateTime = Nothing
    Public Sub New(ByVal Id As String, ByVal NewRow As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sEntryId = Id
        bNewRow = NewRow

        fillBrush = New LinearGradientBrush(ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)
        AddHandler Me.Disposed, AddressOf DiaryEntry_Disposed

    End Sub

    Private Sub DiaryEntry_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
        fillBrush.Dispose()
    End Sub

    Private Sub DiaryEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.AcceptButton = Button1
        itemDate = nullDate

        dvDiary = New DataView(RRdata.DiaryData.DiaryTable)
        ' CurrentRows leaves out deleted rows, so a row already deleted is reported as not found.
        dvDiary.RowStateFilter = DataViewRowState.CurrentRows

        dvDiary.RowFilter = String.Format("DiaryItemId = '{0}'", sEntryId)

        ' An unknown id cancels the dialog before any binding or handler is set up.
        If dvDiary.Count = 0 Then
            MessageBox.Show("Cannot find entry - please close form")
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        ' Edits through this view row open an edit on the underlying DataRow, which lasts until
        ' EndEdit or CancelEdit.
        drRow = dvDiary.Item(0)

        Bindings()

        Me.Text = "Diary - " + sEntryType(drRow("Type"))

        ' CheckBox1's handler is not attached yet, so checking it here does not drop down the
        ' reminder list.
        If drRow.Row.IsNull("Reminder") = False Then
            CheckBox1.Checked = True
            ComboBox2.Enabled = True
            DateTimePicker2.Value = drRow("Reminder")
        End If

        If drRow.Row.IsNull("Icon") = False Then
            ComboBox3.SelectedIndex = drRow("Icon")
        End If

        ' Each user becomes both a send target in the context menu and a choice for the entry's
        ' owner.
        For Each drCurrent As DataRowView In menuSource.Users
            ContextMenu2.MenuItems.Add(drCurrent("Username").ToString, AddressOf RSUsers_Click)
            ComboBox4.Items.Add(drCurrent("Username").ToString)
        Next

        ContextMenu2.MenuItems.Add("----------------")
        ContextMenu2.MenuItems.Add("All Users", AddressOf RSUsers1_Click)
        AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged

        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        ' Call backs can be given a descriptor from the list of call back descriptors
        If (drRow("Type") = 3 Or drRow("Type") = 4) And RRdata.DiaryData.DiaryTable.Columns.Contains("Descriptor") Then
            Dim dv = menuSource.CallBackDescriptors
            dv.Sort = "StatusValue ASC"
            For Each drCurrent As DataRowView In dv
                ComboBox5.Items.Add(drCurrent("StatusValue").ToString)
            Next
        Else
            ComboBox5.Enabled = False
        End If

        ' AndAlso keeps CInt from running on a null Icon.
        If drRow.Row.IsNull("Icon") = False AndAlso CInt(drRow("Icon")) = 13 Then
            originalDate = drRow("ItemDate")
        End If

        TextBox5.MaxLength = RSObjectModel.Application.Settings.DiaryTextLength

        ' Attached only now, so the values the bindings have just put in the controls do not run
        ' these handlers.
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged

        AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' The old brush is disposed before its replacement is built; style names beginning with "O"
    ''' get a custom top colour, and any other name gets the system colours.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        fillBrush.Dispose()
        If Style.StartsWith("O") Then
            fillBrush = New LinearGradientBrush(ClientRectangle, Color.FromArgb(-4665867), SystemColors.ControlLightLight, LinearGradientMode.Vertical)
        Else
            fillBrush = New LinearGradientBrush(ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        pevent.Graphics.FillRectangle(fillBrush, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' If any binding throws, the error is shown and the bindings after it are not added.
    ''' </summary>
    Private Sub Bindings()

        Try


            Me.ComboBox4.DataBindings.Add(New Binding("Text", drRow, "Username"))
            Me.TextBox5.DataBindings.Add(New Binding("Text", drRow, "Text"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", drRow, "Subject"))
            ' The time is written by a chosen time and by OK after its check, so an emptied time is never stored
            Me.ComboBox1.DataBindings.Add(New Binding("Text", drRow, "Time", False, DataSourceUpdateMode.Never))
            Dim DateBinding As New Binding("Value", drRow, "ItemDate")
            AddHandler DateBinding.Format, AddressOf DateFormat
            AddHandler DateBinding.Parse, AddressOf DateParse
            ' Mono's binding writes the picker's value back on every validation (closing included), undoing the time OK sets
            DateBinding.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
            Me.DateTimePicker1.DataBindings.Add(DateBinding)

            ' Call backs show their descriptor in ComboBox5
            If (drRow("Type") = 3 Or drRow("Type") = 4) And RRdata.DiaryData.DiaryTable.Columns.Contains("Descriptor") Then
                Me.ComboBox5.DataBindings.Add(New Binding("Text", drRow, "Descriptor"))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' The picker left at nullDate stores DBNull, so an entry with no date stays null in the table.
    ''' </summary>
    Private Sub DateParse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

        Try
            If e.Value Is DBNull.Value Then Exit Sub
            If e.Value = nullDate Then e.Value = DBNull.Value
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A null date is shown as a blank picker (custom format "''") holding nullDate; any real date
    ''' shows its custom format, such as 05 Mar 2024.
    ''' </summary>
    Private Sub DateFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then
            CType(CType(sender, Binding).Control, DateTimePicker).CustomFormat = "''"
            e.Value = nullDate
        Else
            CType(CType(sender, Binding).Control, DateTimePicker).CustomFormat = "dd MMM yyyy"
        End If

    End Sub
    ''' <summary>
    ''' An empty time leaves the dialog open and unsaved, because the Exit Sub comes before Close.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            Try

                If String.IsNullOrEmpty(ComboBox1.Text) Then Exit Sub
                ' The Time binding never updates on its own, so this writes the chosen text to the
                ' row.
                ComboBox1.DataBindings("Text").WriteValue()

                'be sure there is a time for the entry

                If drRow("Time") <> "" Then

                    ' The time text must read as hh:mm; "09:30" gives hour 9 and minute 30, which
                    ' turns an ItemDate of 5 March into 5 March 09:30.
                    If CheckBox1.Checked = False Then drRow("Reminder") = DBNull.Value

                    Dim myHour As Integer = CInt(ComboBox1.Text.Substring(0, 2))
                    Dim myMinutes As Integer = CInt(ComboBox1.Text.Substring(3, 2))

                    drRow("Itemdate") = CDate(drRow("ItemDate")).Date.Add(New TimeSpan(myHour, myMinutes, 0))
                    itemDate = CDate(drRow("ItemDate"))

                End If

                ' Ends the row's edit before the table is saved; an error in either is shown, but
                ' the dialog still closes with OK.
                drRow.EndEdit()

                RRdata.DiaryData.Save()
            Catch ex As Exception
                MessageBox.Show("Error in diary data" + System.Environment.NewLine + ex.ToString)
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        RemoveHandlers()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub RemoveHandlers()
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
    End Sub

    ''' <summary>
    ''' A new row is removed outright; an existing row only loses edits not yet ended, since the
    ''' change handlers call EndEdit themselves. Errors are ignored.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try

            If bNewRow Then
                drRow.Delete()
            Else
                drRow.CancelEdit()
            End If
        Catch
        End Try

        RemoveHandlers()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' ItemDate 10:00 with choice index 1 (30 minutes) gives a reminder of 09:30; checking
            ' CheckBox1 afterwards may open the list again through its handler.
            DateTimePicker2.Value = CDate(drRow("ItemDate")).AddMinutes(0 - iReminder(ComboBox2.SelectedIndex))
            drRow("Reminder") = DateTimePicker2.Value
            drRow.EndEdit()
            CheckBox1.Checked = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)


        ' Keeps the reminder the same distance before the item: item 10:00 with reminder 09:30 is
        ' a 30 minute offset, so a new time of 14:00 moves the reminder to 13:30. A zero offset,
        ' meaning no reminder or one at the item's own time, clears the reminder.
        If ComboBox1.Text <> "" Then

            Dim timeDiff As New TimeSpan(0)

            If drRow.Row.IsNull("Reminder") = False Then
                timeDiff = CDate(drRow("Itemdate")) - CDate(drRow("Reminder"))
            End If

            Dim myHour As Integer = CInt(ComboBox1.Text.Substring(0, 2))
            Dim myMinutes As Integer = CInt(ComboBox1.Text.Substring(3, 2))

            drRow("Itemdate") = CDate(drRow("ItemDate")).Date.Add(New TimeSpan(myHour, myMinutes, 0))
            ' Pushes the new time text, since its binding never writes on its own.
            ComboBox1.DataBindings("Text").WriteValue()

            If timeDiff = New TimeSpan(0) Then
                drRow("Reminder") = DBNull.Value
                CheckBox1.Checked = False
            Else
                CheckBox1.Checked = True
                drRow("Reminder") = CDate(drRow("Itemdate")) - timeDiff
                DateTimePicker2.Value = CDate(drRow("Reminder"))
            End If

            drRow.EndEdit()

        End If
    End Sub

    ''' <summary>
    ''' Reads the hh:mm text the same way as OK, so "07:05" gives 7 hours and 5 minutes.
    ''' </summary>
    Private Function GetTimeValue() As TimeSpan
        Dim myHour As Integer = CInt(ComboBox1.Text.Substring(0, 2))
        Dim myMinutes As Integer = CInt(ComboBox1.Text.Substring(3, 2))

        Return New TimeSpan(myHour, myMinutes, 0)

    End Function
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ContextMenu2.Show(Button3, New Point(10, 10))

    End Sub

    ''' <summary>
    ''' Sends a copy to the user whose menu item was clicked; sender is late bound, so any sender
    ''' with a text member works.
    ''' </summary>
    Protected Sub RSUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CreateDiaryEntry(sender.text)
        MessageBox.Show("Diary item sent to " + sender.text)

    End Sub

    Protected Sub RSUsers1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Copies the entry to every user in dtUsers except the logged-in user.
        For Each Row As DataRow In dtUsers.Rows
            If Row("Username") <> sLogInName Then CreateDiaryEntry(Row("Username"))
        Next
        MessageBox.Show("Diary Entry Copied to All Users")

    End Sub

    ''' <summary>
    ''' Builds an independent row with the picker's date only, the time kept as text, the same type,
    ''' subject and text, no reminder, and the task not completed.
    ''' </summary>
    Private Sub CreateDiaryEntry(ByVal User As String)

        Try

            Dim newRow = RRdata.DiaryData.GetNewEntry()

            newRow("ItemDate") = DateTimePicker1.Value.Date
            newRow("Username") = User
            newRow("Type") = drRow("Type")
            newRow("Time") = ComboBox1.Text
            newRow("Subject") = TextBox3.Text
            newRow("Text") = TextBox5.Text
            newRow("Reminder") = DBNull.Value
            newRow("TaskCompleted") = False
            newRow.EndEdit()

            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newRow)
            ' AcceptChanges leaves the added row in the Unchanged state.
            newRow.AcceptChanges()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        Try

            ' Only the entry's owner can delete it; anyone else, or a No to the prompt, leaves the
            ' dialog open.
            If drRow("Username").ToString <> sLogInName Then Exit Sub

            If MessageBox.Show("Are you sure you want to delete this entry?", "Delete Diary Entry", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub

            Dim tempRow As DataRow = drRow.Row


            ' The row is kept and reassigned to "Deleted" rather than removed, and it is not saved
            ' here; errors are swallowed and the dialog still closes with OK.
            tempRow("Username") = "Deleted"
            tempRow.EndEdit()

        Catch

        End Try


        RemoveHandlers()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        ' With no accept button, Enter inside the text box does not run OK; it is restored when
        ' the box loses focus.
        Me.AcceptButton = Nothing

    End Sub

    Private Sub TextBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.LostFocus
        Me.AcceptButton = Button1

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Clipboard.SetDataObject(TextBox5.SelectedText)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        TextBox5.SelectedText = Clipboard.GetDataObject.GetData(DataFormats.Text, False)
    End Sub


    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Stores the chosen index directly, with no EndEdit, so Cancel can still roll it back on
        ' an existing row.
        drRow("Icon") = ComboBox3.SelectedIndex
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Checking the box opens the reminder list so that an offset can be chosen.
        If CheckBox1.Checked = True Then
            ComboBox2.DroppedDown = True
        End If
    End Sub
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Moves the reminder to the new day and keeps its time of day: a 09:30 reminder on 4 March
        ' becomes 6 March 09:30 when the date changes to 6 March.
        If drRow.Row.IsNull("Reminder") = False AndAlso DateTimePicker1.Value.Date <> CDate(drRow("Reminder")).Date Then
            DateTimePicker2.Value = DateTimePicker1.Value.Date.Add(DateTimePicker2.Value.TimeOfDay)
            drRow("Reminder") = DateTimePicker2.Value
            drRow.EndEdit()
        End If
    End Sub

End Class
