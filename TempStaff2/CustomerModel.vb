''' <summary>
''' Holds the current user's client list (Collections rows named "Temp Clients") in dtCustomers,
''' keyed by ContactId, and keeps it in step with the controller's user and the list's edits.
''' </summary>
Public Class CustomerModel

    Private Const ListName As String = "Temp Clients"
    ''' <summary>
    ''' {0} is matched as a prefix, so the full view's empty user lists every user's clients.
    ''' </summary>
    Private getList As String = "SELECT Distinct Contacts.ContactId, Contacts.Company, Contacts.CompanyId, Contacts.Email, Contacts.DisplayName FROM Contacts INNER JOIN Collections ON Contacts.ContactId = Collections.ObjectId WHERE (Collections.ListName = '" & ListName & "') AND (Collections.Username LIKE N'{0}%')"
    Private Controller As Controller
    Public dtCustomers As New DataTable

    Public Sub New(ctrl As Controller)
        Controller = ctrl
        For Each name As String In {"ContactId", "Company", "CompanyId", "Email", "DisplayName"}
            dtCustomers.Columns.Add(name, GetType(String))
        Next
        dtCustomers.PrimaryKey = {dtCustomers.Columns("ContactId")}
        Refresh()
        AddHandler Controller.UserChanged, Sub(user) Refresh()
    End Sub

    Public ReadOnly Property ClientList As DataTable
        Get
            Return dtCustomers
        End Get
    End Property

    Public Sub Refresh()
        Try
            Cursor.Current = Cursors.WaitCursor
            dtCustomers.Clear()
            Dim user As String = If(Controller.HasFullView, "", Controller.CurrentUser)
            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getList, SqlText(user)))
            If dt IsNot Nothing Then dtCustomers.Merge(dt, False, MissingSchemaAction.Ignore)
            dtCustomers.AcceptChanges()
            Controller.ClientListUpdated()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The client's row from the list, or its Contacts row when it is not on the list; Nothing when
    ''' there is no such contact.
    ''' </summary>
    Public Function GetClientDetails(clientId As String) As DataRow
        Dim row As DataRow = dtCustomers.Rows.Find(clientId)
        If row IsNot Nothing Then Return row
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.GetContact(clientId)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)
    End Function

    ''' <summary>
    ''' Adds a dragged-in client to the list, stored under the current user. Other contacts and
    ''' clients already listed are ignored.
    ''' </summary>
    Public Sub OnDraggedClient(Id As String)
        Try
            If dtCustomers.Rows.Find(Id) IsNot Nothing Then Exit Sub
            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.GetContact(Id)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
            Dim contact As DataRow = dt.Rows(0)
            If CInt(contact("Descriptor")) <> 1 Then
                MessageBox.Show("You must drag in a Client")
                Exit Sub
            End If
            Dim saved As Boolean = InsertRow("Collections", New Dictionary(Of String, Object) From {
                {"ListItemId", RSObjectModel.Application.Factory.GetStringKey}, {"ListName", ListName}, {"ObjectId", Id},
                {"ItemType", 0}, {"Username", Controller.CurrentUser}, {"RegDate", Date.Now}})
            If Not saved Then
                MessageBox.Show("The client could not be added to the list")
                Exit Sub
            End If
            dtCustomers.Rows.Add(Id, contact("Company").ToString, contact("CompanyId").ToString, contact("Email").ToString, contact("DisplayName").ToString)
            dtCustomers.AcceptChanges()
            Controller.ClientListUpdated()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the client off the current user's list in the database; the grid removes the row.
    ''' </summary>
    Public Sub OnClientDeleted(Id As String)
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Collections Where ObjectId='{0}' AND ListName='{1}' AND Username='{2}'", SqlText(Id), ListName, SqlText(Controller.CurrentUser)))
    End Sub

End Class
