''' <summary>
''' Shows the short-list entries of the contact the active document opens, as long as that contact's
''' second column equals RRModule.Candidates. OnOpenObject queries CandidatesList2 for that contact
''' and binds the result to the grid through BindingSource1. It also fills in company names from
''' vacancy or contact lookups. A drop of comma-separated text adds a row to the shared dataset,
''' saves it and reloads through OnOpenObject. The context-menu handlers write status flags straight
''' to the database and copy them into the bound rows, and RowPostPaint turns those flags into a
''' coloured dot. contactId, set by OnOpenObject, is shared state read by the drop and delete paths,
''' and CloseDown must run before the form goes away so that Datasource events stop reaching it.
''' </summary>
Public Class ShortClientList
    Private Datasource As BusinessComponent
    Private dtCandidatesList As DataTable
    Private contactId As String
    ''' <summary>
    ''' The ShortListId column comes first in this query. SetStatus, the clear handler and the
    ''' delete handler all read column 0 of a bound row as the ShortListId.
    ''' </summary>
    Private getCandsList As String = "SELECT ShortListId, Company, Interested, NotInterested, Rejected, " &
    "Offered, Accepted, Withdrawn, RejectedOffer, JobNumber, ClientId, CVSent " &
    "FROM CandidatesList2 WHERE ContactId = '{0}'"
    ''' <summary>
    ''' {0} takes a column name unquoted, {1} the value and {2} the ShortListId, so the caller must
    ''' pass an exact column name.
    ''' </summary>
    Private sqlUpdate As String = "Update CandidatesList2 Set {0}= '{1}' Where ShortListId='{2}'"

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, AlveRa.BusinessComponent)
        Datasource.RegisterForClose(Me)
        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' AllowDrop must be True, or DragEnter and DragDrop never fire on the grid.
            .AllowDrop = True


        End With
        ' These two events are the only way this form gets loaded or emptied, and CloseDown
        ' removes both handlers.
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        AddHandler Datasource.OnClearContact, AddressOf OnClear
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for contact Id from a fresh database query. It returns early, leaving
    ''' contactId empty, when the contact is unknown or is not a candidate.
    ''' </summary>
    Private Sub OnOpenObject(Id As String)
        Try


            ' The old query table is emptied and released before it is replaced, so a contact that
            ' fails the checks below leaves an empty grid rather than the previous contact's rows.
            If dtCandidatesList IsNot Nothing Then
                dtCandidatesList.Clear()
                dtCandidatesList.Dispose()
            End If
            contactId = ""
            Dim foundrow As DataRow = Datasource.ContactsTable.Rows.Find(Id)
            If foundrow Is Nothing Then Exit Sub
            ' Only contacts whose second column equals RRModule.Candidates get a short list, and
            ' any other kind leaves the grid empty.
            If foundrow.Item(1) <> RRModule.Candidates Then Exit Sub
            contactId = Id
            ' The Finally block restores the cursor, and that also covers every Exit Sub that
            ' follows.
            Cursor.Current = Cursors.WaitCursor
            ' Single quotes in the id are doubled so the id stays inside the SQL string literal.
            dtCandidatesList = RRdata.DataServer.SQLQuery(String.Format(getCandsList, Id.Replace("'", "''")))
            If dtCandidatesList Is Nothing Then Exit Sub
            BindingSource1.DataSource = dtCandidatesList
            ' Mono's grid makes all its columns again when its window is made, so the window is
            ' made first.
            Dim gridWindow As IntPtr = DataGridView1.Handle
            DataGridView1.DataSource = BindingSource1
            With DataGridView1
                ' Only Company and CVSent stay visible. The hidden flag columns are still read by
                ' RowPostPaint to choose the dot colour.
                .Columns("ShortListId").Visible = False
                .Columns("Interested").Visible = False
                .Columns("NotInterested").Visible = False
                .Columns("Rejected").Visible = False
                .Columns("Offered").Visible = False
                .Columns("Accepted").Visible = False
                .Columns("Withdrawn").Visible = False
                .Columns("RejectedOffer").Visible = False
                .Columns("JobNumber").Visible = False
                .Columns("ClientId").Visible = False
                .Columns("CVSent").Visible = True
                ' Mono's grid fills its width again only on a layout, not when columns are hidden.
                .PerformLayout()
            End With
            DataGridView1.ClearSelection()
            Dim foundrow1 As DataRow
            ' Fills in Company on each bound row. An empty Company with a JobNumber takes the
            ' vacancy's company, and a non-empty Company with a ClientId is replaced by that
            ' contact's company. For example, a row with Company empty and JobNumber found by
            ' FindVacancy shows the vacancy's Company. These edits stay in the local table,
            ' because this method saves nothing.
            For Each dtrow As DataRowView In BindingSource1
                If String.IsNullOrEmpty(dtrow("Company").ToString) Then
                    If String.IsNullOrEmpty(dtrow("JobNumber").ToString) = False Then
                        foundrow1 = Datasource.FindVacancy(dtrow("JobNumber").ToString)
                        If foundrow1 IsNot Nothing Then
                            dtrow("Company") = foundrow1("Company").ToString
                        End If
                    End If
                Else
                    If String.IsNullOrEmpty(dtrow("ClientId").ToString) = False Then
                        foundrow1 = Datasource.FindContact(dtrow("ClientId").ToString)
                        If foundrow1 IsNot Nothing Then
                            dtrow("Company") = foundrow1("Company").ToString
                        End If
                    End If

                End If
                dtrow.EndEdit()
                ' Shown when neither lookup produced a company name.
                If String.IsNullOrEmpty(dtrow("Company").ToString) Then dtrow("Company") = "Not Found"
            Next

        Catch ex As Exception
            ' Any failure while loading is shown as the full exception text, and the Finally block
            ' still resets the cursor.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is a kind number and whose second is a key.
    ''' For example, "1,X" makes FindVacancy look up "X" and copy that vacancy's job, client and
    ''' company into a new short-list row for the open contact.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim foundrow As DataRow
        Dim foundclient As DataRow
        Dim dropObject As DataObject = CType(e.Data, DataObject)
        Dim dtCand As DataTable
        Dim row As DataRow = Nothing

        ' The new row goes into the shared dataset's CandidatesList2 table, not into
        ' dtCandidatesList. It only appears in the grid after the save and reload below.
        dtCand = Datasource.GetDataSet.Tables("CandidatesList2")
        If dropObject.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim myArray As String() = dropObject.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim kind As Integer
            ' A non-numeric first field ignores the drop. A number other than 0 or 1 skips both
            ' Case branches, so the row is logged and added with only the defaults set below.
            If Not Integer.TryParse(myArray(0), kind) Then Exit Sub
            ' The open contact must still exist. Its DisplayName becomes the candidate name on the
            ' row before foundclient is reused for the dropped client.
            foundclient = Datasource.FindContact(contactId)
            If foundclient Is Nothing Then Exit Sub
            row = dtCand.NewRow
            ' Column 0 is the row key and gets a new string key from the application factory.
            row(0) = RSObjectModel.Application.Factory.GetStringKey
            row("RegDate") = Date.Today.Date
            row("ContactId") = contactId
            row("DisplayName") = foundclient("DisplayName").ToString
            ' Every status flag starts False and every unused date starts as DBNull, so later
            ' Boolean reads of these columns find values rather than nulls.
            row("Interested") = False
            row("NotInterested") = False
            row("CVReceived") = False
            row("CVRevised") = False
            row("CVSent") = False
            row("DateCVSent") = DBNull.Value
            row("Rejected") = False
            row("Offered") = False
            row("Interview1") = DBNull.Value
            row("ToBeArranged") = False
            row("Accepted") = False
            row("Withdrawn") = False
            row("RejectedOffer") = False
            row("UserId") = RRdata.userId
            row("InterviewNumber") = ""
            row("StartDate") = DBNull.Value
            row("Notes") = ""
            Select Case kind
                Case 0
                    foundclient = Datasource.FindContact(myArray(1))
                    If foundclient Is Nothing Then Exit Sub
                    ' Kind 0 accepts only a contact whose second column equals RRModule.Clients,
                    ' and any other contact ends the drop without adding a row.
                    If CType(foundclient(1), Integer) <> RRModule.Clients Then Exit Sub
                    ' The Contains checks let the same code work when the table lacks any of these
                    ' optional columns.
                    If dtCand.Columns.Contains("ClientId") Then row("ClientId") = foundclient("ContactId").ToString
                    If dtCand.Columns.Contains("Company") Then row("Company") = foundclient("Company").ToString
                    If dtCand.Columns.Contains("CompanyId") Then row("CompanyId") = foundclient("CompanyId").ToString
                    If dtCand.Columns.Contains("ClientName") Then row("ClientName") = foundclient("DisplayName").ToString
                    row("Username") = RSObjectModel.Application.LoginName
                Case 1
                    foundrow = Datasource.FindVacancy(myArray(1))
                    If foundrow Is Nothing Then Exit Sub
                    row("Username") = foundrow("Username").ToString
                    row("JobNumber") = foundrow("JobNumber").ToString
                    If dtCand.Columns.Contains("ClientId") Then row("ClientId") = foundrow("ContactId")
                    If dtCand.Columns.Contains("Position") Then row("Position") = foundrow("JobTitle").ToString
                    If dtCand.Columns.Contains("Company") Then row("Company") = foundrow("Company").ToString
                    If dtCand.Columns.Contains("ClientName") Then row("ClientName") = foundrow("DisplayName").ToString
                    If Datasource.VacanciesTable.Columns.Contains("CompanyId") And dtCand.Columns.Contains("CompanyId") Then row("CompanyId") = foundrow("CompanyId").ToString


            End Select

            ' The log entry is written before the row is added, with text such as "<DisplayName>
            ' added to short list for <Company>".
            Datasource.CreateLog(EnumLogCategory.Contact, contactId, row("DisplayName").ToString & " added to short list for " & row("Company").ToString, "", 1, DateTime.Now, row("CompanyId").ToString)


            dtCand.Rows.Add(row)
            Datasource.Save()
            ' Reloading from the database, rather than adding to the grid directly, lets the
            ' company fill-in above run on the new row as well.
            OnOpenObject(contactId)
            DataGridView1.Refresh()
        End If

    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Any dragged data is accepted here, and DragDrop does all the filtering.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Replaces null Boolean cells in the row with False so the CBool and Or tests below never meet
    ''' DBNull. It then draws a 10 by 10 dot 20 pixels in from the row's left edge.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            ' Grid row e.RowIndex maps to the same position in BindingSource1 because the grid is
            ' bound to it directly.
            Dim view As DataRowView = CType(BindingSource1(e.RowIndex), DataRowView)

            For Each dr As DataColumn In dtCandidatesList.Columns

                If dr.DataType Is GetType(Boolean) Then
                    If view.Row.IsNull(dr.ColumnName) Then

                        view(dr.ColumnName) = False

                    End If
                    view.EndEdit()
                End If
            Next
            Dim pen As SolidBrush = CType(Brushes.Transparent, SolidBrush)
            ' Any negative flag wins: the dot is red and no other flag is checked.
            If CBool(view("Rejected") Or view("RejectedOffer") Or view("Withdrawn") Or view("NotInterested")) Then
                pen = CType(Brushes.Red, SolidBrush)
                e.Graphics.FillEllipse(pen, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
                Exit Sub
            End If
            If CBool(view("Offered")) Then pen = CType(Brushes.Orange, SolidBrush)
            ' Accepted is tested after Offered, so a row with both set shows LawnGreen. Interested
            ' gives LightBlue only when neither is set, and a row with no flags draws a
            ' transparent dot.
            If CBool(view("Accepted")) Then pen = CType(Brushes.LawnGreen, SolidBrush)
            If pen.Color = Color.Transparent AndAlso CBool(view("Interested")) Then pen = CType(Brushes.LightBlue, SolidBrush)
            e.Graphics.FillEllipse(pen, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The handlers are removed before Datasource is set to Nothing, because RemoveHandler needs
    ''' the live Datasource and a later contact event would otherwise hit a form with no data
    ''' source.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        RemoveHandler Datasource.OnClearContact, AddressOf OnClear
        RemoveHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint

        Datasource = Nothing
        Me.Close()

    End Sub
    ''' <summary>
    ''' Empties the grid's rows without querying, and contactId keeps its last value.
    ''' </summary>
    Private Sub OnClear()
        BindingSource1.Clear()
    End Sub


    ''' <summary>
    ''' Each menu item passes a column name that SetStatus puts straight into the SQL and uses as
    ''' the bound-row column.
    ''' </summary>
    Private Sub SetInterestedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetInterestedToolStripMenuItem.Click
        SetStatus("Interested")
    End Sub

    Private Sub NotInterestedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotInterestedToolStripMenuItem.Click
        SetStatus("NotInterested")
    End Sub

    Private Sub OfferedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OfferedToolStripMenuItem.Click
        SetStatus("offered")
    End Sub

    Private Sub AcceptedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcceptedToolStripMenuItem.Click
        SetStatus("Accepted")
    End Sub

    Private Sub WithdrawnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WithdrawnToolStripMenuItem.Click
        SetStatus("Withdrawn")
    End Sub

    Private Sub RejectedOfferToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RejectedOfferToolStripMenuItem.Click
        SetStatus("RejectedOffer")
    End Sub

    Private Sub RejectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RejectedToolStripMenuItem.Click
        SetStatus("Rejected")
    End Sub
    ''' <summary>
    ''' For each selected row, sets one flag to True in the database by ShortListId and then mirrors
    ''' it in the bound row without reloading. Flags are not cleared here, so RowPostPaint's order
    ''' decides the colour when several are set.
    ''' </summary>
    Private Sub SetStatus(status As String)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each dtrow As DataGridViewRow In DataGridView1.SelectedRows
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlUpdate, status, "True", BindingSource1(dtrow.Index)(0).ToString.Replace("'", "''")))
            BindingSource1(dtrow.Index)(status) = True
        Next
        BindingSource1.EndEdit()
        ' The refresh repaints the rows so the dots show the new flags.
        DataGridView1.Refresh()
        DataGridView1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Resets all seven status flags in both the database and the bound rows, while CVSent and the
    ''' other columns are left as they are.
    ''' </summary>
    Private Sub ClearAllStatusesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllStatusesToolStripMenuItem.Click
        Dim sqlClear As String = "Update CandidatesList2 Set Interested='False', NotInterested='False', Offered='False'," &
            " Accepted='False', Withdrawn='False', RejectedOffer='False', Rejected='False' Where ShortListId = '{0}'"
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each dtrow As DataGridViewRow In DataGridView1.SelectedRows
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlClear, BindingSource1(dtrow.Index)(0).ToString.Replace("'", "''")))
            BindingSource1(dtrow.Index)("Interested") = False
            BindingSource1(dtrow.Index)("NotInterested") = False
            BindingSource1(dtrow.Index)("Offered") = False
            BindingSource1(dtrow.Index)("Accepted") = False
            BindingSource1(dtrow.Index)("Withdrawn") = False
            BindingSource1(dtrow.Index)("RejectedOffer") = False
            BindingSource1(dtrow.Index)("Rejected") = False
        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Deletes each selected row by its ShortListId in the database, then reloads the contact so
    ''' the grid shows what remains.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim sqlDelete As String = "Delete From CandidatesList2 Where ShortlistId = '{0}'"
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each dtrow As DataGridViewRow In DataGridView1.SelectedRows
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlDelete, BindingSource1(dtrow.Index)(0).ToString.Replace("'", "''")))
        Next
        OnOpenObject(contactId)
    End Sub
End Class
