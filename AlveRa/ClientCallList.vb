' Shows the current user's call list of contacts in a grid, lets the user mark each contact as
' called and saves the list back to the HotLists table. The stored list is loaded on form load.
' Controller events can replace it with a client search or the user's hot list, clear it, or send
' the selected rows to an e-mailer. Grid events toggle the Called flag, open contact details and
' merge dropped contacts into the list. Every change sets hasChanges, so SaveList, which EndEdit
' calls before detaching the controller handlers, writes only after an edit and asks the user
' first.
Imports System.Text

Public Class ClientCallList

    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private Controller As SalesController
    ''' <summary>
    ''' Set by every action that alters dtList and cleared only after SaveList has written to the
    ''' database, so an answer of No leaves it set and the next save asks again.
    ''' </summary>
    Private hasChanges As Boolean = False
    ''' <summary>
    ''' The one table bound to the grid; each loader replaces it, and its id column is ContactId or
    ''' ObjectId depending on which query produced it.
    ''' </summary>
    Private dtList As DataTable
    ''' <summary>
    ''' Matches Descriptor exactly, whereas the segment query below uses LIKE '1%'.
    ''' </summary>
    Private getClients As String = "SELECT Contacts.ContactId, Contacts.FirstName, Contacts.LastName,Contacts.Company, " & _
              "Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.Check1, Contacts.Email, " & _
              "Contacts.Type As ContactType, Contacts.Descriptor " & _
              "FROM Contacts WHERE (Contacts.Descriptor = 1) "
    ''' <summary>
    ''' Appended piece by piece by ShowClients; the last piece ends in "AND ", so a condition must
    ''' always follow it.
    ''' </summary>
    Private getClientSegments() As String = {"SELECT DISTINCT Contacts.ContactId, Contacts.FirstName, Contacts.LastName, Contacts.Company, " & _
               "Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.Check1, Contacts.Email,  " & _
               "Contacts.Type As ContactType, Contacts.Descriptor", _
               Environment.NewLine, _
               "FROM SgmtInstances INNER JOIN", _
               Environment.NewLine, _
               "Segments ON SgmtInstances.SegmentId = Segments.SegmentId INNER JOIN", _
               Environment.NewLine, _
               "Contacts ON SgmtInstances.ObjectId = Contacts.ContactId", _
               Environment.NewLine, _
               "Where (Contacts.Descriptor LIKE '1%') AND "}

    ''' <summary>
    ''' Unlike getList, the id column keeps the name ObjectId, which the drag-drop and e-mail code
    ''' check for.
    ''' </summary>
    Private userHotList As String = "SELECT Hotlists.ObjectId, Contacts.FirstName, Contacts.LastName,Contacts.Company, " & _
              "Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.Check1, HotLists.Type, " & _
              "Contacts.Email, Contacts.Type As ContactType, Contacts.Descriptor " & _
              "FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId " & _
              "WHERE (HotLists.Type=0) AND (HotLists.Username = '{0}')"


    ''' <summary>
    ''' In stored rows Type 2 marks a contact not yet called and Type 3 a called one; the id is
    ''' aliased to ContactId to match the client queries.
    ''' </summary>
    Private getList As String = "SELECT  Hotlists.ObjectId As ContactId, Contacts.FirstName, Contacts.LastName,Contacts.Company, " & _
              "Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.Check1, HotLists.Type, " & _
              "Contacts.Email, Contacts.Type AS ContactType, Descriptor " & _
              "FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId " & _
              "WHERE (HotLists.Type=2 OR Hotlists.Type=3) AND (HotLists.Username = '{0}')"
    ''' <summary>
    ''' Removes only the call-list types 2 and 3, so the user's Type 0 hot-list rows survive a save.
    ''' </summary>
    Private deleteList As String = "Delete From HotLists Where (Type =2 OR Type=3) AND Username = '{0}'"
    ''' <summary>
    ''' The type placeholder {4} is left unquoted because it is written as a number.
    ''' </summary>
    Private createCallRecord As String = "Insert into HotLists (HotListId, ObjectId, Username, UserId, Type) Values('{0}','{1}','{2}','{3}',{4})"
    Private getClientById As String = "SELECT Contacts.ContactId, Contacts.FirstName, Contacts.LastName, " & _
                "Contacts.Company, Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.Check1, " & _
                "Contacts.Email, Contacts.Type As ContactType, Descriptor " & _
                "FROM Contacts WHERE (Contacts.ContactId = '{0}')"


    ''' <summary>
    ''' Gets the data component and the controller from the active document, which must have a
    ''' CallList inspector or the cast fails. The four handlers added here stay attached until
    ''' EndEdit removes them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = DataSource.GetDataSet()
        Controller = DirectCast(RSObjectModel.Application.ActiveDocument.Inspector, CallList).Controller

        DataSource.EditStart(Me)

        AddHandler Controller.OnShowClients, AddressOf ShowClients
        AddHandler Controller.ClearClientList, AddressOf OnClearList
        AddHandler Controller.ShowHotList, AddressOf OnShowHotList
        AddHandler Controller.EMailSelectedClients, AddressOf OnEMailSelected
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'Brien becomes
    ''' O''Brien; Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves before the handlers are detached and the references dropped, so the save prompt can
    ''' still appear. Any exception is ignored, and the steps after it are skipped.
    ''' </summary>
    Public Sub EndEdit()
        Try
            SaveList()

            RemoveHandler Controller.OnShowClients, AddressOf ShowClients
            RemoveHandler Controller.ClearClientList, AddressOf OnClearList
            RemoveHandler Controller.ShowHotList, AddressOf OnShowHotList
            RemoveHandler Controller.EMailSelectedClients, AddressOf OnEMailSelected

            DataSource = Nothing
            Controller = Nothing
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Loads the stored list before styling the grid. Copying to the clipboard stays disabled
    ''' unless the current user's row in the Users table has AllowExport set.
    ''' </summary>
    Private Sub ClientCallList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetCallList()
        With DataGridView1
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .AllowDrop = True
            .AllowUserToAddRows = False
            .ReadOnly = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
        End With
        If CType(RSObjectModel.Application.CustomTables.Tables("Users").Rows.Find(RRdata.userId).Item("AllowExport"), Boolean) Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End If
    End Sub
    ''' <summary>
    ''' Binds dtList and hides the id, Descriptor, Email and Type columns. The Check1 column is
    ''' assumed present, and every query here selects it. The grid itself is read-only, so Called is
    ''' toggled in CellClick.
    ''' </summary>
    Private Sub SetGrid()
        Try
            With BindingSource1
                .DataSource = dtList
                DataGridView1.DataSource = BindingSource1
                Dim c As DataGridViewColumn
                For Each c In DataGridView1.Columns
                    If c.Name <> "Check1" Then c.ReadOnly = True
                Next
            End With
            With DataGridView1
                If .Columns.Contains("Descriptor") Then .Columns("Descriptor").Visible = False
                If .Columns.Contains("ContactId") Then .Columns("ContactId").Visible = False
                If .Columns.Contains("ObjectId") Then .Columns("ObjectId").Visible = False
                .Columns("Check1").HeaderText = "Called"
                If .Columns.Contains("Email") Then .Columns("Email").Visible = False
                .ClearSelection()
            End With

            ' Only the hot-list and stored-list queries return Type.
            If dtList.Columns.Contains("Type") Then
                DataGridView1.Columns("Type").Visible = False
            End If
        Catch ex As Exception : MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the user's stored Type 2/3 rows without setting hasChanges, so
    ''' loading alone never triggers a save prompt.
    ''' </summary>
    Private Sub GetCallList()
        Try

            Cursor.Current = Cursors.WaitCursor

            dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getList, SqlText(RSObjectModel.Application.LoginName)))

            ' The loop below overwrites Check1, so the column must be writable first.
            dtList.Columns("Check1").ReadOnly = False

            For Each r As DataRow In dtList.Rows
                ' Type 2 gives unchecked and any other value gives checked; the query returns only
                ' 2 or 3, so 3 gives checked.
                If r("Type") = 2 Then
                    r("Check1") = False
                Else
                    r("Check1") = True
                End If
                r.EndEdit()
            Next

            SetGrid()
            RSObjectModel.Application.ShowStatus(Me, "Current call list - " & dtList.Rows.Count.ToString & " Records")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the list with the user's hot list. The query returns only Type 0 rows, so every row
    ''' ends up unchecked. It sets hasChanges when rows arrive, so the next save offers to store
    ''' them as the call list.
    ''' </summary>
    Private Sub OnShowHotList()

        Try

            Cursor.Current = Cursors.WaitCursor


            dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(userHotList, SqlText(RSObjectModel.Application.LoginName)))

            ' The Finally block still restores the cursor on this early exit.
            If dtList Is Nothing Then Exit Sub

            dtList.Columns("Check1").ReadOnly = False

            For Each r As DataRow In dtList.Rows
                If r.IsNull("Type") Then
                    r("Check1") = False
                ElseIf CInt(r("Type")) = 3 Then
                    r("Check1") = True
                Else
                    r("Check1") = False
                End If
                r.EndEdit()
            Next
            If dtList.Rows.Count > 0 Then hasChanges = True
            SetGrid()
            RSObjectModel.Application.ShowStatus(Me, "Current call list - " & dtList.Rows.Count.ToString & " Records")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Emptying the rows makes BindingSource1.Count zero, so the next SaveList offers to delete the
    ''' stored list rather than rewrite it.
    ''' </summary>
    Private Sub OnClearList()
        If Not dtList Is Nothing Then
            hasChanges = True
            dtList.Clear()
        End If

        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' When rows remain, deletes the user's stored Type 2/3 rows and inserts one row per list
    ''' entry; otherwise it only deletes. For example, three rows with two checked become two Type 3
    ''' rows and one Type 2 row.
    ''' </summary>
    Public Sub SaveList()

        Try

            If Not hasChanges Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            If BindingSource1.Count > 0 Then
                If MessageBox.Show("Do you want to save the current call list ?", "Save Call List", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(deleteList, SqlText(RSObjectModel.Application.LoginName)))
                CreateCallRecords()
            Else
                If MessageBox.Show("Do you want to delete the current call list from database ?", "Delete Call List", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(deleteList, SqlText(RSObjectModel.Application.LoginName)))
            End If
            hasChanges = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Commits any pending grid edit first so the final Check1 values are saved. Each row gets a
    ''' fresh key from the factory, and r(0) is the id because every query selects the id as its
    ''' first column; Merge keeps dtList's column order.
    ''' </summary>
    Private Sub CreateCallRecords()
        BindingSource1.EndEdit()
        If dtList.Rows.Count = 0 Then Exit Sub
        For Each r As DataRow In dtList.Rows

            ' Rows removed in the grid can remain as Deleted, and reading their values would
            ' throw.
            If r.RowState = DataRowState.Deleted Then Continue For

            Dim HotListId As String = RSObjectModel.Application.Factory.GetStringKey
            Dim intType As Integer
            If r("Check1") Then
                intType = 3
            Else
                intType = 2
            End If
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(createCallRecord, HotListId, r(0).ToString, SqlText(RSObjectModel.Application.LoginName), RRdata.userId, intType.ToString))
        Next
    End Sub

    ''' <summary>
    ''' Asks for confirmation before an unfiltered search. It then builds the SQL from the base or
    ''' segment query, adds optional sector and job-title conditions, and replaces dtList with the
    ''' result, every row unchecked and hasChanges set.
    ''' </summary>
    Private Sub ShowClients()
        Try
            If Controller.Sector = "" And Controller.Segment = "" And Controller.JobTitle = "" Then
                If MessageBox.Show("This will show all Clients in the database - Continue ?", "Show All Clients", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            Dim section As New StringBuilder

            Cursor.Current = Cursors.WaitCursor

            If Controller.Segment = "" Then
                section.Append(getClients)
            Else
                For Each segment As String In getClientSegments
                    section.Append(segment)
                Next

                ' Closes the trailing AND of the segment query.
                section.Append(String.Format("(Segments.Segment = '{0}')", SqlText(Controller.Segment)))

            End If


            If Controller.Sector <> "" Then
                ' The sector filter is always a prefix match, e.g. "Bank" becomes LIKE 'Bank%'.
                section.Append(String.Format(" AND (Contacts.Sector LIKE '{0}%')", SqlText(Controller.Sector)))
            End If
            If Controller.JobTitle <> "" Then
                Dim jobtitle As String
                jobtitle = Controller.JobTitle
                ' Without starts-with, a leading % turns the match into a contains match, e.g.
                ' "Manager" becomes LIKE '%Manager%'.
                If Not Controller.JobTitleStartsWith Then
                    jobtitle = "%" & jobtitle
                End If
                section.Append(String.Format(" AND (Contacts.JobTitle LIKE '{0}%')", SqlText(jobtitle)))
            End If

            If Not dtList Is Nothing Then dtList.Dispose()

            dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(section.ToString)

            hasChanges = True
            For Each r As DataRow In dtList.Rows
                r("Check1") = False
                r.EndEdit()
            Next

            SetGrid()
            RSObjectModel.Application.ShowStatus(Me, dtList.Rows.Count.ToString & " Call Records")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A deleted row must be kept out of the next save, so the list is marked changed.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        hasChanges = True

    End Sub

    ''' <summary>
    ''' Uses the first selected row's index into BindingSource1 and its first column as the contact
    ''' id. Logs are loaded and the click is reported only when DataSource knows the contact.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim ix As Integer = DataGridView1.SelectedRows(0).Index
            Dim oid As String
            If ix < 0 Then Exit Sub
            oid = BindingSource1(ix)(0).ToString
            If DataSource.FindContact(oid) IsNot Nothing Then
                Cursor.Current = Cursors.WaitCursor
                DataSource.GetContactLogs(oid)
                DataSource.ContactClicked(oid)
            End If

            DataGridView1.Focus()
        Catch ex As Exception : MessageBox.Show(ex.ToString)
        Finally : Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Identifies the Called column by the header text SetGrid gives it. The value is flipped
    ''' through the bound row view, which works even though the grid is read-only.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        If DataGridView1.Columns(e.ColumnIndex).HeaderText = "Called" Then
            BindingSource1(e.RowIndex)("Check1") = Not BindingSource1(e.RowIndex)("Check1")
            hasChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the contact form titled with the first and last name and passes the id from column 0
    ''' and the Descriptor.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim ix As Integer = DataGridView1.SelectedRows(0).Index
            If ix < 0 Then Exit Sub
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(ix)("FirstName") + " " + BindingSource1(ix)("LastName"), BindingSource1(ix)(0), BindingSource1(ix)("Descriptor").ToString)

        Catch ex As Exception : MessageBox.Show(ex.ToString)
        Finally : Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Accepts any drop; DragDrop decides whether the data is usable.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is 0 and whose second is a contact id, e.g.
    ''' "0,&lt;id&gt;". Any other kind, or fewer than two fields, is ignored.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop

        Dim doa As DataObject = e.Data
        If doa.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim data() As String = doa.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim kind As Integer
            If data.Length < 2 OrElse Not Integer.TryParse(data(0), kind) OrElse kind <> 0 Then Exit Sub
            ' This local table shadows the getClients field within this method.
            Dim getClients As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getClientById, SqlText(data(1))))
            If getClients Is Nothing Then Exit Sub
            If getClients.Rows.Count = 0 Then Exit Sub

            ' Accepting first and then clearing Check1 leaves the row Modified before it is
            ' merged.
            getClients.AcceptChanges()
            hasChanges = True
            getClients.Rows(0)("Check1") = False

            ' Hot-list rows name the id column ObjectId, so the dropped row must use the same name.
            If dtList.Columns.Contains("ObjectId") Then getClients.Columns("ContactId").ColumnName = "ObjectId"
            ' Merge matches columns by name, so the dropped row fills the existing columns and
            ' dtList keeps its own pending changes.
            dtList.Merge(getClients, True)
            getClients.Dispose()
            DataGridView1.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Opens the e-mailer only when rows are selected and adds each selected contact that has an
    ''' e-mail address as a recipient. The id column is read as ContactId or as ObjectId for
    ''' hot-list rows.
    ''' </summary>
    Private Sub OnEMailSelected()

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Try
            Dim mailer As Emailer2
            mailer = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource)
            Dim idName As String = "ObjectId"
            If dtList.Columns.Contains("ContactId") Then
                idName = "ContactId"
            End If

            For Each r As DataGridViewRow In DataGridView1.SelectedRows
                If Not String.IsNullOrEmpty(BindingSource1(r.Index)("Email").ToString) Then
                    mailer.Recipient(BindingSource1(r.Index)(idName).ToString, 1, (BindingSource1(r.Index)("FirstName").ToString + " " + BindingSource1(r.Index)("LastName").ToString), BindingSource1(r.Index)("Email"))
                End If
            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
