' Shows diary entries of type 11 as a shared whiteboard, loaded from the data service either for
' all users or for one team, going back a set number of days. Load clones the DiaryTable schema
' into dsData, binds it through BindingSource1 to the grid, sets the team and all-users toggles,
' then calls GetData, which merges fetched rows into dtEntries. The three date toggles only filter
' the already loaded rows. Adding, deleting and icon changes touch dtEntries alone and reach the
' database only through Save. GetData and CloseQuery both call Save first and stop while unsaved
' changes remain.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlTypes.SqlString
Imports System.Threading
Imports System.Globalization
Public Class Whiteboard
    ''' <summary>
    ''' dtTeams points at the Teams custom table. dtEntries is the only table in dsData and holds
    ''' every loaded entry.
    ''' </summary>
    Private dtTeams, dtEntries As DataTable
    Private dsData As DataSet = New DataSet

    ''' <summary>
    ''' Days back from today that GetData fetches. BarButtonItem11 can change it.
    ''' </summary>
    Private daysHistory As Integer = 60
    ''' <summary>
    ''' Set once an added entry's dialog is not cancelled. CloseQuery reads it to decide whether to
    ''' email users.
    ''' </summary>
    Private hasNew As Boolean = False
    Private textFont As New Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    ''' <summary>
    ''' Query template: {0} is the team id and {1} is the start date as yyyy-MM-dd. The join to
    ''' Users is what limits entries to members of that team.
    ''' </summary>
    Private records As String = "SELECT DiaryTable.* FROM  Users INNER JOIN DiaryTable ON DiaryTable.UserId = Users.UserId WHERE (DiaryTable.Type = 11) AND (Users.TeamId = '{0}') AND (DiaryTable.ItemDate >= '{1}T00:00:00')"

    Private Sub Whiteboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clone copies the structure and primary key but no rows, so Rows.Find works later. The
        ' table keeps the name DiaryTable, which DataMember relies on.
        dtEntries = RSObjectModel.Application.CustomTables.Tables("DiaryTable").Clone
        dsData.Tables.Add(dtEntries)
        RSObjectModel.Application.ActiveDocument.DataObject = dtEntries

        ' Keeps a fixed 200-pixel right panel, whatever the form is resized to.
        SplitContainer1.SplitterDistance = Me.Width - 200
        SplitContainer1.FixedPanel = FixedPanel.Panel2
        SplitContainer1.IsSplitterFixed = True

        With DataGridView1
            .DefaultCellStyle.Font = textFont

            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight

            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = True
            .MultiSelect = False

            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            .DefaultCellStyle.SelectionForeColor = SystemColors.WindowText
            .GridColor = Color.Gainsboro

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .ColumnHeadersVisible = False
        End With

        ' The grid binds through the DataSet plus the table name, so Filter and Sort on
        ' BindingSource1 act on dtEntries' default view.
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "DiaryTable"
        DataGridView1.DataSource = BindingSource1

        'Get the Teams from CustomTables
        If RSObjectModel.Application.CustomTables.Tables.Contains("Teams") Then
            BarEditItem1.Enabled = True
            Call AddTeams()
            ' A user with a TeamId that exists in Teams starts in team mode with that team
            ' selected. Otherwise the user starts in all-users mode. With 25 or more rows in
            ' RRdata.dtUsers, team mode is forced. If the team is not found in that case,
            ' EditValue stays empty and GetData loads nothing.
            If DirectCast(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("TeamId").ToString <> "" Then
                BarCheckItem1.Checked = False
                Dim foundRow As DataRow = dtTeams.Rows.Find(DirectCast(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("TeamId").ToString)
                If Not foundRow Is Nothing Then
                    BarEditItem1.EditValue = foundRow.Item("TeamName").ToString
                Else
                    BarCheckItem1.Checked = True
                End If
                If RRdata.dtUsers.Rows.Count >= 25 Then BarCheckItem1.Checked = False
            Else
                BarCheckItem1.Checked = True
            End If
        Else
            BarEditItem1.Enabled = False
            BarCheckItem1.Checked = True
        End If

        ' Handlers are attached only after the initial state is set, so the assignments above
        ' don't trigger extra loads.
        AddHandler BarEditItem1.EditValueChanged, AddressOf OnTeamChanged
        AddHandler BarCheckItem1.CheckedChanged, AddressOf OnCheckedChanged

        ' Loads data, applies the current-week filter, then hides columns, because the grid's
        ' columns exist only after binding.
        GetData()
        BarCheckItem3.PerformClick()
        Call SetCols
        DataGridView1.ClearSelection()
    End Sub

    Private Sub AddTeams()
        Try
            If RSObjectModel.Application.CustomTables.Tables.Contains("Teams") Then
                dtTeams = RSObjectModel.Application.CustomTables.Tables("Teams")
                ' Rebuilds the combo list from TeamName so repeated calls don't duplicate items.
                DirectCast(BarEditItem1.Edit, RepositoryItemComboBox).Items.Clear()
                For Each row As DataRow In dtTeams.Rows
                    DirectCast(BarEditItem1.Edit, RepositoryItemComboBox).Items.Add(row.Item("TeamName").ToString)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides every bound column, then shows Date, Username and Subject in that order, with Subject
    ''' filling the spare width.
    ''' </summary>
    Private Sub SetCols()
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = False
        Next

        With DataGridView1
            .Columns("ItemDate").Visible = True
            .Columns("ItemDate").HeaderText = "Date"
            .Columns("ItemDate").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("ItemDate").Width = 100

            .Columns("Username").Visible = True
            .Columns("Username").Width = 120

            .Columns("Subject").Visible = True
            .Columns("Subject").MinimumWidth = 200
            .Columns("Subject").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Subject").DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .Columns("ItemDate").DisplayIndex = 0
            .Columns("Username").DisplayIndex = 1
            .Columns("Subject").DisplayIndex = 2
        End With

        BindingSource1.Sort = "ItemDate ASC"
        ' The guard binds TextBox1 to the current row's Text only once. Adding a second binding
        ' for the same property would throw.
        If TextBox1.DataBindings.Count = 0 Then
            Dim bind As New Binding("Text", BindingSource1, "Text")
            TextBox1.DataBindings.Add(bind)
        End If
    End Sub

    Private Sub GetData()

        ' If the save failed, changes remain, and reloading is abandoned so the Clear below can't
        ' discard unsaved edits.
        If dsData.HasChanges Then Save()
        If dsData.HasChanges Then Exit Sub

        ' With the default of 60, the fetch starts at midnight 60 days before today.
        Dim start = Date.Today.AddDays(-daysHistory)

        ' The culture is switched to en-US for the load and restored in Finally to
        ' RRdata.currentCulture, even when an exception occurs.
        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            If BarCheckItem1.Checked Then
                ' Switching to all-users mode clears the team rows and blanks the combo.
                ' OnTeamChanged is detached meanwhile so blanking it doesn't start a second
                ' GetData. When no team was shown, rows aren't cleared, and Merge updates rows by
                ' key and adds new ones.
                If BarEditItem1.EditValue <> "" Then
                    dtEntries.Clear()
                    RemoveHandler BarEditItem1.EditValueChanged, AddressOf OnTeamChanged
                    BarEditItem1.EditValue = ""
                    AddHandler BarEditItem1.EditValueChanged, AddressOf OnTeamChanged
                End If
                dtEntries.Merge(RSObjectModel.Application.DataService.DataServer.SelectFromTable("DiaryTable", String.Format("ItemDate >= '{0}T00:00:00' AND Type = 11", start.ToString("yyyy-MM-dd"))))
            Else
                ' In team mode with no team chosen, the table is left as it is.
                If BarEditItem1.EditValue = "" Then Exit Sub
                dtEntries.Clear()

                ' Single quotes are doubled for the DataTable expression. Only the first matching
                ' row is used.
                Dim rows() As DataRow = dtTeams.Select(String.Format("TeamName = '{0}'", BarEditItem1.EditValue.ToString.Replace("'", "''")))
                If rows.Length = 0 Then Exit Sub

                ' The first column of the Teams row is taken as the team id and its quotes are
                ' doubled before it goes into the SQL text.
                Dim dtData As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(records, rows(0).Item(0).ToString.Replace("'", "''"), start.ToString("yyyy-MM-dd")))
                dtEntries.Merge(dtData)
                dtData.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row with a new key and defaults and commits it before opening WhiteBoardItem, which
    ''' receives only that key. Cancel deletes the row, and since it was never saved, the delete
    ''' simply drops it.
    ''' </summary>
    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick

        Dim wb As WhiteBoardItem = Nothing
        Try
            Dim row As DataRowView = BindingSource1.AddNew
            row.Item(0) = RSObjectModel.Application.Factory.GetStringKey
            row.Item("ItemDate") = Date.Now
            row.Item("Subject") = ""
            row.Item("Text") = ""
            row.Item("UserId") = RRdata.userId
            row.Item("Username") = RSObjectModel.Application.LoginName
            row.Item("Type") = 11
            row.Item("RegDate") = Date.Now
            row.Item("Icon") = 0

            row.EndEdit()
            BindingSource1.EndEdit()

            wb = New WhiteBoardItem(row.Item(0))
            wb.ShowDialog()
            If wb.DialogResult = Windows.Forms.DialogResult.Cancel Then
                row.Delete()
            Else
                hasNew = True
            End If

            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Finally disposes the dialog even if building the row or showing it throws.
            If Not wb Is Nothing Then wb.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Deleting needs AllowDelete on the user record or a Username matching the login, ignoring
    ''' case. Otherwise nothing happens. The row is found by key because the grid index refers to
    ''' the sorted, filtered view. The deletion is stored on the next Save.
    ''' </summary>
    Private Sub BarButtonItem9_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex As String = DataGridView1.SelectedRows(0).Index
        If DirectCast(RSObjectModel.Application.Factory.GetUserRecord(), DataRow).Item("AllowDelete") _
            Or BindingSource1.Item(rowIndex).Item("Username").ToLower = RSObjectModel.Application.LoginName.ToLower Then
            If MessageBox.Show("Are you sure you want to delete the selected item ?", "Delete Item", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
            dtEntries.Rows.Find(BindingSource1.Item(rowIndex).Item(0)).Delete()
        End If
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' BarCheckItem3 (this week), 4 (today on) and 5 (before today) act as exclusive filters.
    ''' Checking one unchecks the others, and their handlers leave the filter alone because this
    ''' item is already checked. Unchecking the last checked one removes the filter.
    ''' </summary>
    Private Sub BarCheckItem5_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem5.CheckedChanged
        If Not BarCheckItem5.Checked Then
            If Not BarCheckItem3.Checked AndAlso Not BarCheckItem4.Checked Then BindingSource1.RemoveFilter()
            Exit Sub
        End If
        BarCheckItem3.Checked = False
        BarCheckItem4.Checked = False
        BindingSource1.Filter = String.Format("ItemDate < '{0}T00:00:00'", Date.Today.ToString("yyyy-MM-dd"))
    End Sub

    Private Sub BarCheckItem3_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem3.CheckedChanged
        If Not BarCheckItem3.Checked Then
            If Not BarCheckItem4.Checked AndAlso Not BarCheckItem5.Checked Then BindingSource1.RemoveFilter()
            Exit Sub
        End If
        BarCheckItem5.Checked = False
        BarCheckItem4.Checked = False
        BindingSource1.RemoveFilter()

        Dim num As Integer
        ' num is the offset back to Monday. For example, Thursday gives -3 and a range from Monday
        ' to Sunday. Monday falls through to 0.
        Select Case Date.Today.DayOfWeek
            Case DayOfWeek.Tuesday
                num = -1
            Case DayOfWeek.Wednesday
                num = -2
            Case DayOfWeek.Thursday
                num = -3
            Case DayOfWeek.Friday
                num = -4
            Case DayOfWeek.Saturday
                num = -5
            Case DayOfWeek.Sunday
                num = -6
            Case Else
                num = 0
        End Select

        Dim startDate = Date.Today.AddDays(num)
        Dim endDate = startDate.AddDays(6)
        ' Covers Monday 00:00 through Sunday 23:59.
        BindingSource1.Filter = String.Format("ItemDate >= '{0}T00:00:00' AND ItemDate <= '{1}T23:59:00'", startDate.ToString("yyyy-MM-dd"), endDate.ToString("yyyy-MM-dd"))
    End Sub

    Private Sub BarCheckItem4_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem4.CheckedChanged
        If Not BarCheckItem4.Checked Then
            If Not BarCheckItem3.Checked AndAlso Not BarCheckItem5.Checked Then BindingSource1.RemoveFilter()
            Exit Sub
        End If
        BarCheckItem5.Checked = False
        BarCheckItem3.Checked = False
        BindingSource1.Filter = String.Format("ItemDate >= '{0}T00:00:00'", Date.Today.ToString("yyyy-MM-dd"))
    End Sub

    ''' <summary>
    ''' Picking a team turns off all-users mode with its handler detached, so GetData runs once,
    ''' from here.
    ''' </summary>
    Private Sub OnTeamChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If BarCheckItem1.Checked Then
            RemoveHandler BarCheckItem1.CheckedChanged, AddressOf OnCheckedChanged
            BarCheckItem1.Checked = False
            AddHandler BarCheckItem1.CheckedChanged, AddressOf OnCheckedChanged
        End If
        GetData()
    End Sub

    Private Sub OnCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GetData()
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, which leaves everything unchanged. A valid
    ''' integer replaces daysHistory and reloads at once.
    ''' </summary>
    Private Sub BarButtonItem11_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick

        Dim history As String
        history = InputBox("Enter number of days of Whiteboard history to bring from database.",
                      "History", daysHistory.ToString())
        If history = "" Then Exit Sub
        Dim days As Integer
        If Integer.TryParse(history, days) Then
            daysHistory = days
            GetData()
        Else
            MessageBox.Show("Invalid number of days")
        End If

    End Sub

    Private Sub BarButtonItem12_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        ' Flips the ItemDate sort between ascending and descending.
        If BindingSource1.Sort.Contains("ASC") Then
            BindingSource1.Sort = "ItemDate DESC"
        Else
            BindingSource1.Sort = "ItemDate ASC"
        End If
    End Sub

    ''' <summary>
    ''' The grid index equals the BindingSource position, so Item(0) is the selected entry's key.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim wb As New WhiteBoardItem(BindingSource1(DataGridView1.SelectedRows(0).Index).Item(0))
            wb.ShowDialog()
            wb.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Icon 1 is drawn red by RowPostPaint. Only the entry's author, compared case-insensitively,
    ''' can change it, and Refresh repaints so the dot updates.
    ''' </summary>
    Private Sub BarButtonItem5_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows(0).Index
        If BindingSource1.Item(rowIndex).Item("Username").ToString.ToLower = RSObjectModel.Application.LoginName.ToLower Then
            BindingSource1.Item(rowIndex).Item("Icon") = 1
            DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Icon 2 is drawn orange. The author rule is the same as for the red icon.
    ''' </summary>
    Private Sub BarButtonItem6_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows(0).Index
        If BindingSource1.Item(rowIndex).Item("Username").ToString.ToLower = RSObjectModel.Application.LoginName.ToLower Then
            BindingSource1.Item(rowIndex).Item("Icon") = 2
            DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Icon 3 is drawn green.
    ''' </summary>
    Private Sub BarButtonItem7_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows(0).Index
        If BindingSource1.Item(rowIndex).Item("Username").ToString.ToLower = RSObjectModel.Application.LoginName.ToLower Then
            BindingSource1.Item(rowIndex).Item("Icon") = 3
            DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Icon 0 clears the dot.
    ''' </summary>
    Private Sub BarButtonItem8_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows(0).Index
        If BindingSource1.Item(rowIndex).Item("Username").ToString.ToLower = RSObjectModel.Application.LoginName.ToLower Then
            BindingSource1.Item(rowIndex).Item("Icon") = 0
            DataGridView1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Draws a 10x10 dot 20 px in from the row's left edge and 4 px down. DBNull, 0 and unknown
    ''' values draw nothing, and exceptions are swallowed so painting never shows an error.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            If BindingSource1.Item(e.RowIndex).Item("Icon") Is DBNull.Value Then Exit Sub
            Dim iconBrush As SolidBrush
            Dim iconColor As System.Drawing.Color
            Select Case BindingSource1.Item(e.RowIndex).Item("Icon")
                Case 0
                    Exit Sub
                Case 1
                    iconColor = Color.Red
                Case 2
                    iconColor = Color.Orange
                Case 3
                    iconColor = Color.LawnGreen
                Case Else
                    Exit Sub
            End Select
            iconBrush = New SolidBrush(iconColor)
            e.Graphics.FillEllipse(iconBrush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            iconBrush.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This returns False if the save fails, and True otherwise. It saves first, then sends email only if a new entry was added
    ''' during this session.
    ''' </summary>
    Function CloseQuery() As Boolean
        Try
            Save()
            If dsData.HasChanges Then Return False
            If hasNew Then SendEMail()
            ' Handlers are detached and the DataSet and ribbon disposed before Close.
            RemoveHandler Me.Load, AddressOf Whiteboard_Load
            RemoveHandler BarCheckItem1.CheckedChanged, AddressOf OnCheckedChanged
            RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
            RemoveHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint
            dsData.Dispose()
            RibbonControl1.Dispose()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' An exception after a successful save is shown and still yields True.
        Return True
    End Function

    ''' <summary>
    ''' Sends nothing unless Settings has a row with Id 145 and Services has a row of type 13 or 27.
    ''' </summary>
    Private Sub SendEMail()
        'check notification flag
        If RSObjectModel.Application.CustomTables.Tables("Settings").Select("Id=145").Length = 0 Then Exit Sub
        Dim services() As DataRow = RSObjectModel.Application.CustomTables.Tables("Services").Select("ServiceType=13 OR ServiceType=27")
        If services.Length = 0 Then
            Exit Sub
        End If
        Dim rcpts As Recipients
        Dim emailItem As EmailItem
        Dim objOwner As BusinessComponent = Nothing
        Dim smtp As SMTPMailer
        rcpts = New Recipients(objOwner)
        ' Recipients are users with an email who are not named Admin and are not suspended. A null
        ' Suspended is written back as False into RRdata.dtUsers.
        For Each row As DataRow In RRdata.dtUsers.Rows
            If String.IsNullOrEmpty(row.Item("Email").ToString) OrElse String.Equals(row.Item("Username").ToString, "Admin") Then Continue For
            If row.IsNull("Suspended") Then row.Item("Suspended") = False
            If Not CBool(row.Item("Suspended")) Then
                rcpts.UnKnownRecipient(row.Item("Email").ToString).Send = True
            End If
        Next
        If rcpts.RecipientsList.Count = 0 Then Exit Sub
        emailItem = New EmailItem()
        emailItem.RecipientObj = rcpts
        emailItem.CreateLogs = False
        emailItem.AttachmentsObj = Nothing
        ' One message goes to all recipients together, with no attachments or logs.
        emailItem.IndividualEmails = False
        emailItem.Subject = "Whiteboard Update"
        emailItem.HTMLEditor = Nothing
        smtp = New SMTPMailer(emailItem)
        smtp.Send()
        smtp.CloseDown()
        RSObjectModel.Application.ShowStatus(Me, "Users notified of Whiteboard update")
    End Sub

    ''' <summary>
    ''' EndEdit commits pending grid edits first. On success AcceptChanges clears HasChanges. On
    ''' failure it is skipped, so HasChanges stays true, which is how GetData and CloseQuery detect
    ''' the failure.
    ''' </summary>
    Private Sub Save()
        Try
            BindingSource1.EndEdit()
            If dsData.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                RSObjectModel.Application.DataService.Datasave.SaveData(dsData)
                RSObjectModel.Application.ShowStatus(Me, "Whiteboard saved")
                dsData.AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show("Cannot save Whiteboard")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reloads, after saving any pending changes.
    ''' </summary>
    Private Sub BarButtonItem10_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        GetData()
    End Sub

End Class
