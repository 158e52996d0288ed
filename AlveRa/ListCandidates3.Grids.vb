' Runs the candidate shortlist form's two grids and the actions on them. The shortlist grid
' (DataGridView1 over BindingSource1) shows rows of the CandidatesList2 table in dsData, each
' found by its shortlist id. The interview grid (DataGridView2 over BindingSource2) opens or
' emails the interview picked in it. Most buttons, menu items and check boxes pass the current or
' selected shortlist and contact ids to ListControl, then write the same change into the
' BindingSource3 row and call EndEdit. The form-level fields jobNumber and interviewEmailRecipient
' carry state between handlers. CloseDown detaches handlers before it releases ListControl and
' Datasource and closes the form.
Imports AlveRa.InterfaceLayer
Imports Word = Microsoft.Office.Interop.Word
Imports RSDataSave2
Imports RSProperties2
Imports RSFiles2.FileServer
Imports SendGrid.Helpers.Mail
Imports RSObjectModel2
Imports Newtonsoft.Json


Partial Public Class ListCandidates3
    Inherits System.Windows.Forms.Form

#Region "Properties"

    ''' <summary>
    ''' Every column is hidden first, so only the columns named below are shown and any other column
    ''' in the data stays hidden. A lookup of a missing column name throws, which skips the rest of
    ''' the setup and shows the exception text. Only the first five columns get a DisplayIndex, so
    ''' Username, Type, ContactStatus and CandidateRef keep their existing relative order.
    ''' </summary>
    Private Sub SetGrid()

        Try
            For Each column As DataGridViewColumn In DataGridView1.Columns
                column.Visible = False
            Next

            With DataGridView1
                .BackgroundColor = Color.White
                .RowHeadersDefaultCellStyle.BackColor = Color.White
                .EnableHeadersVisualStyles = False
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = True
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AllowDrop = True
                .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
                .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                .DefaultCellStyle.BackColor = Color.White
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

                .GridColor = Color.Gainsboro
                .BorderStyle = BorderStyle.None
                .ScrollBars = ScrollBars.Both
                .Columns("FirstName").Visible = True
                .Columns("FirstName").DisplayIndex = 0
                .Columns("LastName").Visible = True
                .Columns("LastName").DisplayIndex = 1
                .Columns("Company").Visible = True
                .Columns("Company").DisplayIndex = 2
                .Columns("Company").HeaderText = "Employer"
                .Columns("JobTitle").Visible = True
                .Columns("JobTitle").DisplayIndex = 3
                .Columns("DateCVSent").Visible = True

                .Columns("DateCVSent").DisplayIndex = 4
                .Columns("Username").Visible = True
                .Columns("Type").Visible = True
                .Columns("ContactStatus").Visible = True
                .Columns("ContactStatus").HeaderText = "Status"
                .Columns("CandidateRef").Visible = True
                .Columns("CandidateRef").HeaderText = "Cand No"
                ' For an integer value, "d8" pads to eight digits, so 42 shows as 00000042.
                .Columns("CandidateRef").DefaultCellStyle.Format = "d8"
                .Columns("Email").Visible = False

            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same hide-everything-then-show approach as SetGrid, so only InterviewDate and
    ''' Notified are visible in this read-only, single-select grid.
    ''' </summary>
    Private Sub SetInterviewsGrid()
        Try
            For Each column As DataGridViewColumn In DataGridView2.Columns
                column.Visible = False
            Next

            With DataGridView2
                .ReadOnly = True
                .AutoResizeColumns()
                .MultiSelect = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .RowHeadersVisible = False
                .EnableHeadersVisualStyles = False
                .BackgroundColor = Color.White
                .RowsDefaultCellStyle.BackColor = Color.White

                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray

                .AlternatingRowsDefaultCellStyle.BackColor = Color.White
                .GridColor = Color.Gainsboro

                .Columns("InterviewId").Visible = False
                .Columns("InterviewDate").Visible = True
                .Columns("Notified").Visible = True
                .Columns("Notified").Width = 50
                .DefaultCellStyle.SelectionForeColor = Color.Blue
                .DefaultCellStyle.SelectionBackColor = Color.LightYellow

            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The grid row index is used directly as the BindingSource2 index. The first field of that row
    ''' identifies the interview passed to the editor.
    ''' </summary>
    Private Sub DataGridView2_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView2.DoubleClick
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        Dim row = DataGridView2.SelectedRows(0).Index
        With New NewInterview(Datasource, BindingSource2.Item(row).Item(0))
            ' Set before ShowDialog so the dialog opens on the existing interview rather than a
            ' new one. The modal dialog is disposed as soon as it closes.
            .IsNewInterview = False
            .ShowDialog()
            .Dispose()
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Handlers on the shared Application and Datasource objects are removed first so they stop
    ''' calling into this form once it is gone. ListControl is closed before its reference is
    ''' dropped.
    ''' </summary>
    Public Sub CloseDown()

        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        RemoveHandler ListControl.NewInterviewSet, AddressOf OnNewInterview
        RemoveHandler ListControl.JobAccepted, AddressOf OnAccepted
        RemoveHandler BindingSource1.CurrentChanged, AddressOf BindingSource1_CurrentChanged
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        RemoveHandler ToolStripMenuItem1.Click, AddressOf ToolStripMenuItem1_Click
        RemoveHandler ToolStripMenuItem2.Click, AddressOf ToolStripMenuItem2_Click
        RemoveHandler ToolStripMenuItem3.Click, AddressOf ToolStripMenuItem3_Click
        RemoveHandler ToolStripMenuItem4.Click, AddressOf ToolStripMenuItem4_Click
        RemoveHandler ToolStripMenuItem5.Click, AddressOf ToolStripMenuItem5_Click
        RemoveHandler ToolStripMenuItem6.Click, AddressOf ToolStripMenuItem6_Click
        RemoveHandler ToolStripMenuItem7.Click, AddressOf ToolStripMenuItem7_Click
        RemoveHandler ToolStripMenuItem8.Click, AddressOf ToolStripMenuItem8_Click
        RemoveHandler ToolStripMenuItem9.Click, AddressOf ToolStripMenuItem9_Click

        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler CandidatesPresentedToolStripMenuItem.Click, AddressOf CandidatesPresentedToolStripMenuItem_Click
        RemoveHandler ToClipboardToolStripMenuItem.Click, AddressOf ToClipboardToolStripMenuItem_Click

        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        ListControl.Close()
        ListControl = Nothing
        Datasource = Nothing

        Me.ToolStrip1.Dispose()
        Me.BindingSource1.Dispose()
        BindingSource2.Dispose()
        BindingSource3.Dispose()
        ' BindingSource4 may be Nothing, so it is only committed, never disposed, and only when it
        ' exists.
        If BindingSource4 IsNot Nothing Then
            BindingSource4.EndEdit()

        End If

        Close()
    End Sub
    ''' <summary>
    ''' Commits pending edits on the detail binding and, when it exists, on BindingSource4, so that
    ''' values typed into bound controls reach their rows.
    ''' </summary>
    Public Sub Endedit()

        BindingSource3.EndEdit()
        If BindingSource4 IsNot Nothing Then
            BindingSource4.EndEdit()

        End If
    End Sub
    ''' <summary>
    ''' Draws a 10x10 status dot in each shortlist row after it is painted. The row is found in
    ''' CandidatesList2 through the table's primary key, using the ShortlistId of the matching
    ''' BindingSource1 item. Any exception is swallowed, so a row that fails just gets no dot.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As System.Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            If e.RowIndex < 0 Then Exit Sub
            Dim drv As DataRowView = BindingSource1.Item(e.RowIndex)
            Dim drT As DataRow = dsData.Tables("CandidatesList2").Rows.Find(drv.Item("ShortlistId").ToString)
            If drT Is Nothing Then Exit Sub

            ' Each null Boolean column in the row is set to False, so the CBool tests below never
            ' see DBNull. This writes into the data table during painting.
            For Each column As DataColumn In dsData.Tables("CandidatesList2").Columns
                If column.DataType Is GetType(Boolean) Then
                    If drT.IsNull(column.ColumnName) Then
                        drT.Item(column.ColumnName) = False
                    End If
                    drT.EndEdit()
                End If
            Next
            Dim brush As New SolidBrush(Color.Transparent)


            ' A true IsSource gets a light yellow row and no dot. A null IsSource leaves the back
            ' colour as it was. When the table has no IsSource column, the row is reset to white.
            If dsData.Tables("CandidatesList2").Columns.Contains("IsSource") Then
                If Not drT.IsNull("IsSource") Then
                    If CBool(drT.Item("IsSource")) Then
                        DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightYellow
                        brush.Dispose()
                        Exit Sub
                    Else
                        DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
                    End If
                End If
            Else
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
            End If

            If drT.IsNull("Rejected") Then drT.Item("Rejected") = False
            If drT.IsNull("RejectedOffer") Then drT.Item("RejectedOffer") = False
            If drT.IsNull("Withdrawn") Then drT.Item("Withdrawn") = False
            If drT.IsNull("NotInterested") Then drT.Item("NotInterested") = False
            drT.EndEdit()
            ' Any of the four negative flags wins outright: a red dot is drawn and the remaining
            ' status checks are skipped.
            If drT.Item("Rejected") Or _
                drT.Item("RejectedOffer") Or _
                drT.Item("Withdrawn") Or drT.Item("NotInterested") Then
                brush.Color = Color.Red : e.Graphics.FillEllipse(brush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10) : brush.Dispose() : Exit Sub
            End If
            If drT.IsNull("OnHold") Then drT.Item("OnHold") = False
            If drT.IsNull("Offered") Then drT.Item("Offered") = False
            If drT.IsNull("Accepted") Then drT.Item("Accepted") = False
            If drT.IsNull("Interested") Then drT.Item("Interested") = False
            drT.EndEdit()

            ' Later assignments override earlier ones, so the order sets priority. With Offered
            ' and Accepted both true, the dot is LawnGreen. Pink for OnHold only applies while
            ' CheckBox1 is enabled.
            If CheckBox1.Enabled Then If CBool(drT.Item("OnHold")) Then brush.Color = Color.Pink

            If CBool(drT.Item("Offered")) Then brush.Color = Color.Orange
            If CBool(drT.Item("Accepted")) Then brush.Color = Color.LawnGreen
            ' Interested only colours the dot when nothing above chose a colour. With no flag set,
            ' a transparent dot is drawn, which leaves nothing visible.
            If brush.Color = Color.Transparent Then If CBool(drT.Item("Interested")) Then brush.Color = Color.LightBlue
            e.Graphics.FillEllipse(brush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            brush.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The sender's Text is passed on as the template choice. interviewEmailRecipient must already
    ''' have been set by one of the two email menu handlers below. The first field of the selected
    ''' interview row identifies the interview. Nothing is sent when no interview row is selected.
    ''' </summary>
    Private Sub OnTemplateSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim row As Int32
        If (DataGridView2.Rows.Count = 0 Or DataGridView2.SelectedRows.Count = 0) Then Exit Sub
        row = DataGridView2.SelectedRows(0).Index
        If row < 0 Then Exit Sub

        ListControl.SendInterviewEmail(Me.interviewEmailRecipient, Me.BindingSource2.Item(row).Item(0), sender.text)
        DataGridView2.Rows(row).Selected = True
    End Sub

    Private Sub EMailClientToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EMailClientToolStripMenuItem.Click
        ' 1 marks the client as recipient; the candidate handler sets 2. The value stays on the
        ' form until OnTemplateSelected reads it after the template menu closes.
        interviewEmailRecipient = 1
        ContextMenuStrip3.Show(DataGridView1, New Point(0, 0))
    End Sub
    Private Sub EMailCandidateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EMailCandidateToolStripMenuItem.Click
        interviewEmailRecipient = 2
        ContextMenuStrip3.Show(DataGridView1, New Point(0, 0))
    End Sub


    Private Sub CheckBox4_Click(sender As Object, e As System.EventArgs)
        Try


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by nine status check boxes. WriteValue pushes the new checked state into the bound
    ''' row at once instead of on validation, and EndEdit commits it. Boxes with no Tag only update
    ''' the binding. Tagged boxes also pass the Tag as an integer status code to ListControl.
    ''' Refresh then repaints the status dots.
    ''' </summary>
    Private Sub CheckBox_Click(sender As Object, e As System.EventArgs) Handles CheckBox1.Click, CheckBox2.Click, CheckBox3.Click, _
                                                                                    CheckBox5.Click, CheckBox6.Click, CheckBox7.Click, _
                                                                                    CheckBox8.Click, CheckBox9.Click, CheckBox10.Click
        Try
            For Each b As Binding In CType(sender, Control).DataBindings : b.WriteValue() : Next
            BindingSource3.EndEdit()

            If BindingSource1.Current Is Nothing Then Exit Sub
            If sender.tag Is Nothing Then Exit Sub

            ListControl.StatusClick(BindingSource1.Current.Item("ShortListId").ToString, _
                                    BindingSource1.Current.Item("ContactId").ToString, _
                                    CInt(sender.Tag), CType(sender, CheckBox).Checked)
            DataGridView1.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        'removes selected candidates from the list
        Dim drT As DataRow
        Dim row As DataGridViewRow
        Dim shlid As String
        Dim shlIds As New List(Of String)
        Dim rowindex As Integer
        If (DataGridView1.SelectedRows.Count = 0) Then Exit Sub

        If MessageBox.Show("Are you sure you want to remove the selected Candidates from the list?", _
                           "Remove Candidate", MessageBoxButtons.YesNo) = vbNo Then Exit Sub
        Try
            ' Ids are gathered before anything is removed, because removing rows while walking
            ' SelectedRows would shift the indexes still to be read. Each matching table row is
            ' marked deleted.
            For Each row In DataGridView1.SelectedRows
                shlid = BindingSource1.Item(row.Index).Item("ShortListId")
                drT = dsData.Tables("CandidatesList2").Rows.Find(shlid)
                If drT IsNot Nothing Then drT.Delete()
                shlIds.Add(shlid)
            Next

            For Each shortlistId As String In shlIds
                rowindex = BindingSource1.Find("ShortlistId", shortlistId)
                BindingSource1.RemoveAt(rowindex)
                BindingSource1.EndEdit()
            Next
            BindingSource1.EndEdit()
            DataGridView1.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs in Finally, so the status bar count is updated even after an error.
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " shortlisted candidates")
        End Try
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        ' Every drag is accepted here. The payload is checked only in DragDrop.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' The drop payload is comma-separated text whose first field picks the action and whose second
    ''' is an id. For example, "0,1234" shortlists contact 1234 unless a row with that ContactId is
    ''' already present. Binding is suspended while the data changes and resumed on every exit path.
    ''' Only the add-contact case falls through to the selection code at the end.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        Dim arguments() As String = Nothing
        Dim data As DataObject

        Try
            data = e.Data
            If data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then

                arguments = data.GetData(DataFormats.CommaSeparatedValue, False).split(",")

                BindingSource1.SuspendBinding()

                Select Case arguments(0)

                    Case "0"

                        If Me.BindingSource1.Find("ContactId", arguments(1)) >= 0 Then BindingSource1.ResumeBinding() : Exit Sub

                        If ListControl.AddCandidate(arguments(1)) Then
                            ' After a successful add, the shortlist is reloaded through the
                            ' refresh menu item. Control then falls through to select the new
                            ' contact's row.
                            RefreshShortListToolStripMenuItem.PerformClick()
                        Else
                            BindingSource1.ResumeBinding()
                            Exit Sub
                        End If

                    Case "1"
                        ListControl.AddFromVacancy(arguments(1))

                        BindingSource1.ResumeBinding()
                        BindingSource1.ResetBindings(False)

                        DataGridView1.ClearSelection()
                        DataGridView1.Show()
                        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " shortlisted candidates")
                        Exit Sub

                    Case "23"

                        ' The table is saved first so the export reads current data. The second
                        ' field names a file on the file server that is copied to a temporary
                        ' file. No summary is made when that copy returns Nothing.
                        Datasource.SaveTable("CandidatesList2")
                        BindingSource1.ResumeBinding()
                        Dim tmp As String = RRdata.FileServer.ToTempFile(arguments(1))
                        If tmp Is Nothing Then Exit Sub
                        Dim ex As New ShortlistExport(Datasource)
                        ex.CreateSummary(jobNumber, tmp, 0)
                        Exit Sub

                    Case Else
                        BindingSource1.ResumeBinding()
                        Exit Sub

                End Select

            End If
            BindingSource1.ResumeBinding()
            BindingSource1.ResetBindings(False)
            ' Reached without arguments only when the drop was not comma-separated text. In that
            ' case nothing is selected.
            If arguments Is Nothing Then Exit Sub
            Dim index = BindingSource1.Find("ContactId", arguments(1))

            DataGridView1.ClearSelection()

            DataGridView1.Rows(index).Selected = True
            ' Moves the detail binding to the same shortlist id, so the detail controls follow the
            ' newly selected grid row.
            BindingSource3.Position = BindingSource3.Find("ShortListId", BindingSource1.Item(index).item("ShortListId"))
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " shortlisted candidates")
        Catch sox As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        'initiates an interview.
        BindingSource3.EndEdit()
        If BindingSource4 IsNot Nothing Then

            BindingSource4.EndEdit()
        End If
        If BindingSource1.Current Is Nothing Then Exit Sub
        ListControl.NewInterview(BindingSource1.Current.item("ContactId"))
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If BindingSource1.Current Is Nothing Then Exit Sub
        ' The vacancy is found by jobNumber through the Vacancies table's primary key. Nothing
        ' happens when it is missing.
        Dim drV As DataRow = dsData.Tables("Vacancies").Rows.Find(jobNumber)

        If drV IsNot Nothing Then
            If RSObjectModel.Application.Settings.IsGalleraPolandGroup Then
                ' Raised only when the application settings turn on this group option. It uses the
                ' contact id from the detail row, not the shortlist row.
                RaiseEvent CandidatePlaced(BindingSource3.Current.item("ContactId").Tostring)
            End If

            ' A job whose PermanentJob text starts with "contract", in any case, becomes a
            ' contract unless ContractsToPlacements is set. Any other job is placed only when the
            ' detail row is marked Accepted.
            If drV.Item("PermanentJob").ToString.ToLower.StartsWith("contract") And Not RSObjectModel.Application.Settings.ContractsToPlacements Then
                ListControl.CreateContract(drV, BindingSource1.Current.item("ShortlistId").ToString)
            ElseIf BindingSource3.Current.item("Accepted") Then
                ListControl.Placed(BindingSource1.Current("ShortlistId"))
                ' After placement, a non-null start date on the shortlist row is shown as day,
                ' short month name and year, and copied to the detail row.
                If BindingSource1.Current("StartDate") IsNot DBNull.Value Then
                    TextBox2.Text = CDate(BindingSource1.Current("StartDate")).ToString("dd MMM yyyy")
                    BindingSource3.Current("StartDate") = CDate(BindingSource1.Current("StartDate"))
                End If
            End If
        End If

    End Sub

    Private Sub OnAccepted(ByVal shortListId As String)
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim dts As DateSelector
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        dts = New DateSelector
        ' The CV-sent box is ticked before the dialog opens, so it stays ticked even if the dialog
        ' is cancelled.
        If Not CheckBox4.Checked Then CheckBox4.Checked = True
        If dts.ShowDialog = vbOK Then

            If BindingSource1.Count = 0 Then Exit Sub
            ' Only the date part of the chosen day is used. ListControl records it, and the detail
            ' row mirrors it with CVSent set to True.
            ListControl.CVSent(BindingSource1.Current("ShortlistId").ToString, _
                               BindingSource1.Current("ContactId").ToString, _
                               dts.DaySelected.Date)

            BindingSource3.Current("DateCVSent") = dts.DaySelected.Date
            BindingSource3.Current("CVSent") = True
            BindingSource3.EndEdit()
        End If
        dts.Dispose()

        DataGridView1.Refresh()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        If BindingSource1.Count = 0 Then Exit Sub
        ' Clears the CV-sent date and flag on both the shortlist row and the detail row. Only
        ' these two bound rows change here; nothing is passed to ListControl.
        BindingSource1.Current("DateCVSent") = System.DBNull.Value
        BindingSource1.Current("CVSent") = False
        BindingSource1.EndEdit()

        BindingSource3.Current("DateCVSent") = System.DBNull.Value
        BindingSource3.Current("CVSent") = False
        BindingSource3.EndEdit()

    End Sub

    ''' <summary>
    ''' Exceptions are ignored. The dialog is disposed in Finally, which also runs on the early Exit
    ''' Sub when the list is empty.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim dts As DateSelector

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        dts = New DateSelector

        Try
            If dts.ShowDialog = vbOK Then

                If BindingSource1.Count = 0 Then Exit Sub

                ' The stored start date is noon on the chosen day; a pick with time 00:00 is saved
                ' with time 12:00.
                BindingSource1.Current("StartDate") = dts.DaySelected.Date.AddHours(12)
                BindingSource1.EndEdit()

                BindingSource3.Current("StartDate") = dts.DaySelected.Date.AddHours(12)
                BindingSource3.EndEdit()
            End If

        Catch ex As Exception

        Finally
            dts.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' In a narrow window these drop-downs sit in the toolbar's overflow, which Mono leaves open
    ''' when an item of theirs is clicked, so it is closed here.
    ''' </summary>
    Private Sub DropDownItemClicked(sender As System.Object, e As ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked, ToolStripDropDownButton2.DropDownItemClicked, ToolStripDropDownButton3.DropDownItemClicked, ToolStripDropDownButton5.DropDownItemClicked, ToolStripDropDownButton6.DropDownItemClicked
        ToolStrip1.OverflowButton.HideDropDown()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Ids are taken from SelectedRows, in that collection's order, and converted to strings
        ' before the whole list goes to ListControl in one call.
        Dim shortlistids As New List(Of String)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            shortlistids.Add(BindingSource1.Item(row.Index).Item("ShortListId").ToString)
        Next
        If shortlistids.Count > 0 Then
            ListControl.EmailCVsToClient(shortlistids)
        End If
        BindingSource1.EndEdit()
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Unlike the client email handler above, the raw field values are collected in an
        ' ArrayList without conversion to strings.
        Dim shortlistids As New ArrayList
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            shortlistids.Add(BindingSource1.Item(row.Index).Item("ShortListId"))

        Next
        If shortlistids.Count > 0 Then
            ListControl.EMailCandidates(shortlistids)
        End If
    End Sub
End Class
