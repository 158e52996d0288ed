' A form tab that lets the user view and edit the checklist/compliance rows (ProfileInstances) for
' the active contact, company or vacancy, chosen by the entity number passed to the constructor.
' On load it reads the rows through a SQL query into a local table bound to the grid, then inserts
' any missing rows for the entity's profiles and reloads. Edits stay in that local table until
' EndEdit copies the modified rows into the shared dataset's ProfileInstances table. A contact
' whose status matches a locking setting makes the grid read-only for non-administrators. Toolbar
' buttons build a Word summary from a template and attach an existing summary file to an e-mail
' form.
Partial Public Class ProfilesTab
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim contactId As String
    Dim dtProfileInstances As DataTable
    Dim entity As Integer

    Dim currentWordFile As String = ""
    Dim winword As Microsoft.Office.Interop.Word.Application

    ''' <summary>
    ''' The column order of this SELECT sets the grid's column order, so ProfileInstanceId is column
    ''' 0 (EndEdit reads cRow(0)) and NotApplicable is column 3 (KeyUp tests ColumnIndex = 3).
    ''' </summary>
    Dim GetProfiles As String = "SELECT ProfileInstances.ProfileInstanceId, Profiles.Description, ProfileInstances.HasItem, ProfileInstances.NotApplicable, ProfileInstances.Text, Profiles.ItemIndex, Profiles.ProfileId" & _
                                  " FROM  ProfileInstances INNER JOIN  Profiles ON ProfileInstances.ProfileId = Profiles.ProfileId "

    ''' <summary>
    ''' {0} takes the quote-escaped owner id and {1} the entity number; this is appended directly
    ''' after GetProfiles, which ends in a space.
    ''' </summary>
    Dim whereClause As String = "Where (ProfileInstances.ContactId = '{0}') AND (Entity = {1}) Order By Profiles.ItemIndex"

    ''' <summary>
    ''' New rows always start with both flags False; {0} is a new key, {1} the ProfileId and {2} the
    ''' owner id, all passed through SqlText first.
    ''' </summary>
    Dim insertCommand As String = "Insert Into ProfileInstances" & _
            " (ProfileInstanceId, ProfileId, ContactId, HasItem, NotApplicable)" & _
                " Values ('{0}','{1}','{2}','False','False')"



    Public Sub New(ByVal ent As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Try
            Datasource = RSObjectModel.Application.ActiveDocument.DataObject

            dsData = Datasource.GetDataSet
            Datasource.RegisterForClose(Me)
            ' Entities 0 to 2 read the active contact, 3 the active company and 4 the active
            ' vacancy; any other value leaves contactId as Nothing, which the query turns into an
            ' empty id.
            Select Case ent
                Case 0, 1, 2
                    contactId = Datasource.ActiveContact
                Case 3
                    contactId = Datasource.ActiveCompany
                Case 4
                    contactId = Datasource.ActiveVacancy
            End Select
            entity = ent

        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing passes through and String.Format then writes it as empty.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    Private Sub ProfilesTab_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Stops before editing starts when the shared dataset has no ProfileInstances table,
            ' so EndEdit is never asked to write into a missing table.
            If Not dsData.Tables.Contains("ProfileInstances") Then
                MessageBox.Show("Your database does not support the Checklist/Compliance feature")
                Exit Sub
            End If

            Datasource.EditStart(Me)
            If Not GetData() Then Exit Sub
            DataGridView1.ClearSelection()
            AddHandler Datasource.OnProfileCreated, AddressOf ProfileCreated

            ' Clicking the first toolbar button inserts any missing profile rows and reloads, so
            ' GetData runs twice on the first load.
            ToolStripButton1.PerformClick()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ProfileCreated(Id As String)
        ' The old table is disposed before GetData replaces it with a fresh query result, so a
        ' newly created profile shows up in the grid.
        If dtProfileInstances IsNot Nothing Then dtProfileInstances.Dispose()
        GetData()
    End Sub

    Private Sub ProfilesTab_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DataGridView1.ClearSelection()

    End Sub

    Private Function GetData() As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Filters by owner id and entity; a Nothing result makes the method return False
            ' without rebinding the grid.
            dtProfileInstances = RSObjectModel.Application.DataService.DataServer.SQLQuery(GetProfiles & String.Format(whereClause, SqlText(contactId), entity.ToString))
            If dtProfileInstances Is Nothing Then Return False
            ' Marks the freshly loaded rows Unchanged, so that only rows the user edits later
            ' reach the Modified state that EndEdit copies.
            dtProfileInstances.AcceptChanges()
            BindingSource1.DataSource = dtProfileInstances
            ' Sorting the BindingSource as well as the query keeps the ItemIndex order after rows
            ' are edited.
            BindingSource1.Sort = "ItemIndex ASC"
            DataGridView1.DataSource = BindingSource1
            SetGrid()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Any exception during the query or grid setup is shown and reported as False.
        Return False
    End Function

    Private Sub SetGrid()
        With DataGridView1
            .RowHeadersVisible = True
            .BackgroundColor = Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False

            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .AllowDrop = False
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight

            ' These two row colours are replaced straight away by the pair set below.
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Gainsboro

            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 244, 188)
            .AlternatingRowsDefaultCellStyle.BackColor = SystemColors.ControlLightLight
            .GridColor = Color.Gainsboro

            ' Keys and the sort index stay bound but hidden; EndEdit and the insert logic still
            ' read them from the rows.
            .Columns("ProfileInstanceId").Visible = False
            .Columns("ProfileId").Visible = False
            .Columns("ItemIndex").Visible = False

            .Columns("HasItem").AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
            .Columns("NotApplicable").AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
            ' The two flag column headers come from application settings, so their wording can
            ' differ per installation.
            .Columns("HasItem").HeaderText = RSObjectModel.Application.Settings.CheckListCol1
            .Columns("NotApplicable").HeaderText = RSObjectModel.Application.Settings.CheckListCol2

            .Columns("Description").Width = 140
            .Columns("Description").ReadOnly = True

            .Columns("Text").HeaderText = "Notes"
            .Columns("Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With

        'handle the security
        Dim lockingStatusRows As DataRow() = RRdata.dtSettings.Select("Id=196")
        ' Settings rows with Id 196 list locking statuses in StrValue1, and only entities below 3
        ' (the contact cases) are checked against them.
        If lockingStatusRows.Length > 0 And entity < 3 Then

            Dim strContactStatus As String = String.Empty
            Dim cRow As DataRow = Datasource.ContactsTable.Rows.Find(contactId)
            If cRow IsNot Nothing Then
                strContactStatus = cRow("ContactStatus").ToString.ToLower.Trim
            End If

            ' Administrators are never locked, and neither is a contact with no status or one
            ' missing from ContactsTable, because strContactStatus then stays empty.
            If Not RSObjectModel.Application.Settings.IsAdministrator And Not String.IsNullOrEmpty(strContactStatus) Then
                For Each dRW As DataRow In lockingStatusRows
                    ' Comparison is case-insensitive and trimmed on both sides, e.g. " Placed "
                    ' matches "placed"; the first match makes the grid read-only and ends the
                    ' loop.
                    If String.Equals(strContactStatus, dRW("StrValue1").ToString.ToLower.Trim) Then
                        DataGridView1.ReadOnly = True
                        Exit Sub
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        Dim field As String = "HasItem"
        ' A read-only grid ignores the keys, which keeps the locking status applied in SetGrid in
        ' force.
        If DataGridView1.ReadOnly OrElse DataGridView1.SelectedCells.Count = 0 Then Exit Sub
        Dim bdsIndex As Integer = DataGridView1.SelectedCells(0).RowIndex
        ' Column 3 is NotApplicable because of the SELECT order; any other column, even
        ' Description or Notes, sets HasItem.
        If DataGridView1.SelectedCells(0).ColumnIndex = 3 Then field = "NotApplicable"

        ' Insert sets the chosen flag and Delete clears it; the grid row index is used as the
        ' BindingSource index because the grid is bound to that BindingSource.
        If e.KeyCode = Keys.Insert Then
            BindingSource1.Item(bdsIndex)(field) = True
            BindingSource1.EndEdit()
        ElseIf e.KeyCode = Keys.Delete Then
            BindingSource1.Item(bdsIndex)(field) = False
            BindingSource1.EndEdit()
        End If

    End Sub

    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            Dim drv As DataRowView = DirectCast(BindingSource1.Item(e.RowIndex), DataRowView)
            ' Null flags are set to False so that the Not test below always works on Boolean
            ' values.
            If drv("HasItem") Is DBNull.Value Then drv("HasItem") = False
            If drv("NotApplicable") Is DBNull.Value Then drv("NotApplicable") = False

            Dim b As New SolidBrush(Color.Transparent)
            ' A red 10-pixel dot is drawn in the row header only when both flags are False; e.g.
            ' HasItem False and NotApplicable True draws the transparent brush, leaving no visible
            ' mark.
            If Not drv("HasItem") And Not drv("NotApplicable") Then
                b.Color = Color.Red
                e.Graphics.FillEllipse(b, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            Else
                e.Graphics.FillEllipse(b, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            End If
            b.Dispose()


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commits pending grid edits and merges them into the shared dataset; it needs
    ''' dtProfileInstances to be loaded, and rows never edited since the last load are skipped.
    ''' </summary>
    Public Sub EndEdit()
        Try
            BindingSource1.EndEdit()
            For Each cRow As DataRow In dtProfileInstances.Rows
                If cRow.RowState = DataRowState.Modified Then
                    ' Any row already in the shared table with the same ProfileInstanceId is
                    ' removed first, so ImportRow does not leave two copies of one key.
                    Dim dsRow As DataRow = dsData.Tables("ProfileInstances").Rows.Find(cRow(0).ToString)
                    If dsRow IsNot Nothing Then dsData.Tables("ProfileInstances").Rows.Remove(dsRow)
                    ' ImportRow copies the row with its values and Modified state into the shared
                    ' table.
                    dsData.Tables("ProfileInstances").ImportRow(cRow)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub CloseDown()
        Try
            ' Detaches every handler, including the shared data object's profile event, so that
            ' object no longer calls back into a closed form.
            RemoveHandler Shown, AddressOf ProfilesTab_Shown
            RemoveHandler DataGridView1.EditingControlShowing, AddressOf DataGridView1_EditingControlShowing
            RemoveHandler Datasource.OnProfileCreated, AddressOf ProfileCreated
            DataGridView1.EndEdit()
            BindingSource1.EndEdit()
            ' The data object reference is dropped only after the pending edits are committed.
            Datasource = Nothing
            winword = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Only the Notes (Text) column's editor is limited to 200 characters; other columns keep
        ' their default editor.
        If DataGridView1.CurrentCell.ColumnIndex = DataGridView1.Columns("Text").Index Then
            Dim tb As TextBox = e.Control
            tb.MaxLength = 200
        End If
    End Sub


    Private Function GetCRBIssueDate() As DateTime
        Try
            ' The certificate type id is taken from column 0 of the first custom Certificates row
            ' named CRB, and then used to find this record's certification.
            Dim dRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Select("Certificate = 'CRB'")
            If dRows.Length = 0 Then
                Return Date.MinValue
            End If

            Dim crdRows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", dRows(0)(0)))
            If crdRows.Length = 0 Then
                Return Date.MinValue
            End If

            ' A missing certificate type, certification row or issue date all give Date.MinValue,
            ' so callers cannot tell these cases apart from the result.
            If crdRows(0).IsNull("IssueDate") Then
                Return Date.MinValue
            End If

            Return CDate(crdRows(0)("IssueDate"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Date.MinValue
    End Function

    Private Function GetCRBNumber() As String

        Try
            Dim dRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Select("Certificate = 'CRB'")
            If dRows.Length = 0 Then
                Return Nothing
            End If

            Dim crdRows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", dRows(0)(0)))
            If crdRows.Length = 0 Then
                Return Nothing
            End If

            ' Returns the first matching certification's IssuerReference as text, or Nothing when
            ' either lookup finds no row.
            Return crdRows(0)("IssuerReference").ToString

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Nothing
    End Function

    Private Function L99IssueDate() As DateTime


        Try
            ' Same two-step lookup as the CRB date, for the certificate named L99.
            Dim dRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Select("Certificate = 'L99'")
            If dRows.Length = 0 Then
                Return Date.MinValue
            End If

            Dim crdRows As DataRow() =
                dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", dRows(0)(0)))
            If crdRows.Length = 0 Then
                Return Date.MinValue
            End If

            If crdRows(0).IsNull("IssueDate") Then
                Return Date.MinValue
            End If

            Return CDate(crdRows(0)("IssueDate"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Date.MinValue

    End Function

    ''' <summary>
    ''' Same two-step lookup as GetCRBNumber, returning the IssuerReference of the certificate named
    ''' GTC.
    ''' </summary>
    Private Function GTCNumber() As String
        Try
            Dim dRows As DataRow() =
                CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Select("Certificate = 'GTC'")
            If dRows.Length = 0 Then
                Return Nothing
            End If

            Dim crdRows As DataRow() = dsData.Tables("Certifications").Select(String.Format("CertificateId = '{0}'", dRows(0)(0)))
            If crdRows.Length = 0 Then
                Return Nothing
            End If

            Return crdRows(0)("IssuerReference").ToString

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Nothing
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs)

        ' Picks contacts with one of six Type values and Descriptor 2 that have no
        ' ProfileInstances row at all; contacts with even one row are excluded.
        Dim strSQL As String = "SELECT Contacts.ContactId FROM Contacts " &
                               "Where (Type='gps' OR Type='priority' OR Type='placed lt' OR Type='placed perm' OR Type='hot' OR Type='warm') AND Descriptor=2 " &
                               "AND NOT Exists(Select * From ProfileInstances Where ProfileInstances.ContactId=Contacts.ContactId)"

        Dim dtResult As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(strSQL)
        If dtResult.Rows.Count = 0 Then
            MessageBox.Show("All candidates with the appropriate Types have compliance records")
            Exit Sub
        End If

        ' The user sees the count and must answer Yes before any rows are written.
        If MessageBox.Show("There are " + dtResult.Rows.Count.ToString + " candidates with no compliance records but the appropriate Types - Continue ?", "Create Compliance Records", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub

        Try
            ' Every profile with Entity 2 is used, whatever entity this tab shows.
            Dim dRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Profiles").Select("Entity = 2")
            Cursor.Current = Cursors.WaitCursor
            For Each dRow As DataRow In dtResult.Rows
                For Each prrow As DataRow In dRows
                    ' One insert per contact per profile, each with its own key, e.g. 10 contacts
                    ' and 8 profiles give 80 separate inserts.
                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(insertCommand, SqlText(RSObjectModel.Application.Factory.GetStringKey), SqlText(prrow(0).ToString), SqlText(dRow(0).ToString)))
                Next
            Next
            Cursor.Current = Cursors.Default
            MessageBox.Show("Candidates compliance records update completed")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' Profiles are read from the custom tables dataset, filtered by this tab's entity
            ' number.
            Dim prRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Profiles").Select(String.Format("Entity = {0}", entity))

            For Each prrow As DataRow In prRows
                Dim pirRows As DataRow() = dtProfileInstances.Select(String.Format("ProfileId = '{0}'", prrow(0)))
                ' Profiles already present in the loaded table are skipped, e.g. with 5 profiles
                ' and 3 existing rows only 2 are inserted.
                If pirRows.Length > 0 Then Continue For
                ' The insert goes straight to the database rather than into the local table, so
                ' GetData below must reload it for the grid to show the new rows.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(insertCommand, SqlText(RSObjectModel.Application.Factory.GetStringKey), SqlText(prrow(0).ToString), SqlText(contactId)))
            Next

            If dtProfileInstances IsNot Nothing Then dtProfileInstances.Dispose()

            GetData()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' The template is copied to a temp file; Nothing means it could not be found and nothing
        ' more is done.
        Dim wordTemplate As String = RRdata.FileServer.ToTempFile("Templates\Letters\Compliance_Summary_Public.docx")
        If wordTemplate Is Nothing Then
            MessageBox.Show("Word template file not found")
            Exit Sub
        End If

        ' The temp copy is registered with the data object for deletion, before CreateSummary is
        ' passed its path.
        Datasource.AddToDeleteList(wordTemplate)

        CreateSummary(wordTemplate)

    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        Try

            ' The e-mail button only works once currentWordFile holds a path; while it is empty
            ' the user is told which button to use first.
            If String.IsNullOrEmpty(currentWordFile) Then
                MessageBox.Show("Please click the 'Create Summary for EMail' button to create an EMail attachment")
                Exit Sub
            End If

            ' The e-mail form is opened with the same data object, and the stored summary file is
            ' attached as a local attachment.
            Dim Email As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
            Email.AddLocalAttachment(currentWordFile)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


End Class
