''' <summary>
''' Keeps an in-memory table of the contacts on hot lists (HotLists rows of Type 4 with a contact
''' Descriptor of 2) and keeps it in step with the database through events raised by the Controller.
''' The constructor builds the table schema, loads the list for the current user and then subscribes
''' to user changes, contacts dragged onto the list, and deletions. Each load clears the table,
''' merges in fresh query results and calls Controller.OperativesUpdated. A drag checks the contact,
''' adds a local row and inserts a HotLists row. All SQL is built with String.Format, and each value
''' passes through SqlText first.
''' </summary>
Public Class OperativesModel

    ''' <summary>
    ''' {0} is matched exactly against the user name, and an empty user matches every user's entries.
    ''' Distinct keeps a contact that sits on several lists to one row.
    ''' </summary>
    Dim getList As String = "SELECT Distinct Contacts.ContactId, Contacts.DisplayName, Contacts.FirstName, Contacts.LastName,Contacts.Sector, Contacts.JobTitle, Contacts.Location, Contacts.MobileTel, Contacts.HomeTel, Contacts.Email FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId WHERE (Contacts.Descriptor = 2) AND (HotLists.Type=4) AND (HotLists.Username = N'{0}' OR N'{0}' = N'')"
    ''' <summary>
    ''' Reads one contact joined to its Candidates row; a contact without a Candidates row returns
    ''' no rows, so OnDraggedOperative exits quietly at its row-count check.
    ''' </summary>
    Dim getOperative As String = "SELECT Contacts.ContactId, Contacts.Descriptor, DisplayName, FirstName, LastName, Sector, JobTitle, Location, Contacts.UserName, MobileTel, HomeTel,ContactStatus, IsMaleGender, Email, Address1, Address2, Address3, City, PostCode, Candidates.DoB, Candidates.NINumber FROM Contacts INNER JOIN Candidates ON Contacts.ContactId = Candidates.ContactId Where Contacts.ContactId = '{0}'"
    Dim Controller As Controller
    ''' <summary>
    ''' Keyed on ContactId by CreateDataTable; Rows.Find in the lookups and the drag handler depends
    ''' on that key, so the schema must exist before any load.
    ''' </summary>
    Public dtOperatives As DataTable = New DataTable
    Dim selectedOperativeId1 As String = ""
    Property SelectedOperativeId() As String
        Get
            Return selectedOperativeId1
        End Get
        Set(ByVal Value As String)
            selectedOperativeId1 = Value
        End Set
    End Property

    ''' <summary>
    ''' CreateDataTable runs before the first load because the merge ignores columns that the table
    ''' lacks. UserChanged is wired straight to GetOperativesList, so the event's argument is taken
    ''' as the user name.
    ''' </summary>
    Public Sub New(ctrl As Controller)
        Controller = ctrl
        CreateDataTable()

        GetOperativesList(Controller.CurrentUser)

        'add handlers for the controller events
        AddHandler Controller.UserChanged, AddressOf GetOperativesList
        AddHandler Controller.OperativeToList, AddressOf OnDraggedOperative
        AddHandler Controller.OperativeDeleted, AddressOf OnOperativeDeleted

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value stays inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    Public Sub GetOperativesList(user As String)

        Try

            ' Cleared first, so if the query returns Nothing the list stays empty and
            ' OperativesUpdated is not raised.
            dtOperatives.Clear()

            ' Full view blanks the user so the query matches every user's entries.
            If (Controller.HasFullView) Then
                user = ""
            End If

            ' The Finally block restores the cursor on every exit, including the early Exit Sub
            ' below.
            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getList, SqlText(user)))
            If dt Is Nothing Then Exit Sub
            ' MissingSchemaAction.Ignore keeps the table's own columns and drops any extra result
            ' columns. Username is not selected, so it stays empty after a load.
            dtOperatives.Merge(dt, False, MissingSchemaAction.Ignore)
            Controller.OperativesUpdated()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reloads for Controller.CurrentUser through the same path the constructor uses.
    ''' </summary>
    Public Sub Refresh()
        Try
            GetOperativesList(Controller.CurrentUser)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks in the loaded list by primary key first and falls back to a database lookup for
    ''' contacts that are not on the list.
    ''' </summary>
    Public Function GetOperativeName(Id As String) As String
        Dim row As DataRow = dtOperatives.Rows.Find(Id)
        If row IsNot Nothing Then
            Return row("DisplayName").ToString
        Else
            Return RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, "DisplayName")
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing for a contact that is not on the list, with no database fallback; a null
    ''' MobileTel comes back as an empty string.
    ''' </summary>
    Public Function GetOperativesMobileTel(Id As String) As Object
        Dim row As DataRow = dtOperatives.Rows.Find(Id)
        If row Is Nothing Then
            Return Nothing
        Else
            Return row("MobileTel").ToString
        End If

    End Function

    ''' <summary>
    ''' Handles OperativeToList. A contact already in the table is ignored, which avoids a second
    ''' HotLists row and a duplicate-key error on Rows.Add. The contact is then fetched, its
    ''' Descriptor and status are checked, a local row is added, and a HotLists row is written for
    ''' the current user.
    ''' </summary>
    Private Sub OnDraggedOperative(ByVal Id As String)
        Try

            Dim newRow As DataRow
            dtOperatives.AcceptChanges()
            Dim row As DataRow = dtOperatives.Rows.Find(Id)
            If row IsNot Nothing Then Exit Sub


            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getOperative, SqlText(Id)))
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count = 0 Then Exit Sub

            ' Requires the same Descriptor value that the list query filters on, so a dragged row
            ' matches what a reload would show.
            If dt.Rows(0).Item("Descriptor") <> 2 Then
                MessageBox.Show("You must drag in a Candidate")
                Exit Sub
            End If

            If Not Controller.StatusCheck(dt.Rows(0).Item("ContactStatus").ToString) Then
                MessageBox.Show("You cannot add a candidate with this Status to this list")
                Exit Sub
            End If

            ' A new key from the factory becomes the HotListId of the inserted row.
            Dim hlKey As String = RSObjectModel.Application.Factory.GetStringKey

            newRow = dtOperatives.NewRow
            ' Column 0 is ContactId, since CreateDataTable adds it first.
            newRow(0) = Id
            newRow("DisplayName") = dt.Rows(0).Item("DisplayName").ToString
            newRow("FirstName") = dt.Rows(0).Item("FirstName").ToString
            newRow("LastName") = dt.Rows(0).Item("LastName").ToString
            newRow("Sector") = dt.Rows(0).Item("Sector").ToString
            newRow("JobTitle") = dt.Rows(0).Item("JobTitle").ToString
            newRow("Location") = dt.Rows(0).Item("Location").ToString
            newRow("MobileTel") = dt.Rows(0).Item("MobileTel").ToString
            newRow("HomeTel") = dt.Rows(0).Item("HomeTel").ToString
            ' The row is added before the database insert; if the insert throws, the catch shows
            ' the error and the row stays in the table until the next load.
            dtOperatives.Rows.Add(newRow)
            ' Type 4 matches the list query's filter, so this entry reappears on reload for this
            ' user.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Insert Into HotLists (HotListId,ObjectId,Username,Type) Values ('{0}','{1}','{2}',4)", SqlText(hlKey), SqlText(Id), SqlText(Controller.CurrentUser)))
            Controller.OperativesUpdated()
            dt.Dispose()
            If (RSObjectModel.Application.Settings.IsSolsano) Then
                MarkForGPUpdate(Id)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the contact's Export flag when at least one Services row has ServiceType 28; a nonzero
    ''' Length counts as True. A failed update shows a status message instead of an error box.
    ''' </summary>
    Private Sub MarkForGPUpdate(ByVal Id As String)
        If RSObjectModel.Application.CustomTables.Tables("Services").Select("ServiceType=28").Length Then
            Try
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set Export='true' Where ContactId='{0}'", SqlText(Id)))
            Catch ex As Exception
                RSObjectModel.Application.ShowStatus(Me, "Check your RS database for updates")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With removeFromAll, the Type 4 HotLists rows for the contact are deleted for every user;
    ''' otherwise only those of the current user. dtOperatives itself is left as it is here.
    ''' </summary>
    Private Sub OnOperativeDeleted(ByVal contactId As String, ByVal removeFromAll As Boolean)
        Try


            dtOperatives.AcceptChanges()

            If removeFromAll = True Then
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where ObjectId = '{0}' AND Type=4", SqlText(contactId)))
            Else
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where ObjectId = '{0}' AND Username = '{1}' AND Type=4", SqlText(contactId), SqlText(Controller.CurrentUser)))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' ContactId is both unique and the primary key, which Rows.Find and the merge rely on; the
    ''' other columns are plain strings in the order that the list query returns them.
    ''' </summary>
    Private Sub CreateDataTable()

        Dim col As DataColumn
        Dim keys() As DataColumn = New DataColumn(1) {}

        'Create ContactId column
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ContactId"
        col.Unique = True
        dtOperatives.Columns.Add(col)
        keys(0) = dtOperatives.Columns.Item("ContactId")
        dtOperatives.PrimaryKey = keys

        'Create DisplayName column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "DisplayName"
        dtOperatives.Columns.Add(col)

        'Create FirstName column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "FirstName"
        dtOperatives.Columns.Add(col)

        'Create LastName column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "LastName"
        dtOperatives.Columns.Add(col)

        'Create Sector column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Sector"
        dtOperatives.Columns.Add(col)

        'Create JobTitle column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "JobTitle"
        dtOperatives.Columns.Add(col)

        'Create Location column  
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Location"
        dtOperatives.Columns.Add(col)

        'create username column
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Username"
        col.Unique = False
        dtOperatives.Columns.Add(col)

        'create mobiletel column
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "MobileTel"
        col.Unique = False
        dtOperatives.Columns.Add(col)

        'create hometel column
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "HomeTel"
        col.Unique = False
        dtOperatives.Columns.Add(col)

        'create email column
        col = New DataColumn()
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Email"
        col.Unique = False
        dtOperatives.Columns.Add(col)

    End Sub

End Class
