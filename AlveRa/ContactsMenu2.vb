' Shows a list of actions for one contact kind and reports the user's choice to its owner as an
' integer code through the ContactMenuSelect event. The constructor stores the kind and binds to
' the active document's data object. Load then picks the matching label and code arrays and fills
' the list view, storing each item's code in its Tag. Toolbar buttons and menu items either raise
' fixed codes or act directly: they set or cancel a logs share through ImportKey, export the data
' set to XML, or refresh the active contact. CloseDown detaches the handlers and drops the data
' object before closing.
Imports System.IO

Public Class ContactsMenu2
    Private Datasource As BusinessComponent
    Private contactType As Integer
    Private clientMenu() As String = New String() {"New Vacancy", "Email Client", "Change to Candidate", "Show Company", "Show Browser/Web Site"}
    Private candidateMenu() As String = New String() {"Email CV", "Search Vacancies", "Search Companies", "Change to Client", "Change to Contact", "Show Browser", "Compliance", "Send To", "Contractor View"}
    Private vacancyMenu() As String = New String() {"Show Client", "Show Company", "Email Client", "Search Candidates", "Internet Browser", "Current<>Closed", "Print Vacancy", "Send To", "Checklist"}
    ''' <summary>
    ''' Each actions array pairs with its menu array by position, so both must keep the same length
    ''' and order. For example, "Show Company" at index 3 of clientMenu raises code 10.
    ''' </summary>
    Private clientActions() As Integer = New Integer() {0, 1, 4, 10, 6}
    Private candidateActions() As Integer = New Integer() {1, 3, 14, 4, 17, 6, 15, 16, 18}
    Private vacancyActions() As Integer = New Integer() {7, 10, 3, 0, 1, 4, 6, 11, 12}
    Public Event ContactMenuSelect(ByVal iSelected As Integer)
    Public Sub New(ByVal iType As Integer)
        InitializeComponent()
        contactType = iType
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)
        ' A null AllowDelete is written back to the user row as False, and then the delete button
        ' is hidden.
        Dim row As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
        If Not row Is Nothing Then
            If row.IsNull("AllowDelete") Then row("AllowDelete") = False
            If Not row("AllowDelete") Then
                ToolStripButton2.Visible = False
            End If
        End If
        If RSObjectModel.Application.Settings.IsAdministrator Then
            ExportToFileToolStripMenuItem.Visible = True
        Else
            ExportToFileToolStripMenuItem.Visible = False
        End If
    End Sub
    Private Sub ContactsMenu2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim menuItems() As String = Nothing
        Dim menuActions() As Integer = Nothing
        Try
            Dim newItem As System.Windows.Forms.ListViewItem
            ' Any contactType other than 1, 2 or 3 leaves menuItems as Nothing, so the loop throws
            ' and the catch shows the exception.
            Select Case contactType
                Case 1
                    menuItems = clientMenu
                    menuActions = clientActions
                Case 2
                    menuItems = candidateMenu
                    menuActions = candidateActions
                Case 3
                    menuItems = vacancyMenu
                    menuActions = vacancyActions
                    ToolStripButton3.Visible = False
            End Select
            Dim foundItems As System.Windows.Forms.ListViewItem() = Nothing
            Dim i As Integer
            ' i starts at -1 and is incremented before the skip checks, so it tracks the array
            ' position even when an item is left out. For a candidate, if Compliance at index 6 is
            ' skipped, Send To at index 7 still gets code 16.
            i = -1
            For Each menuItem As String In menuItems
                i = i + 1
                If menuItem = "Compliance" AndAlso RSObjectModel.Application.Settings.ShowComplianceTab = False Then Continue For
                ' Send To is listed only when the Services table has at least one row with
                ' ServiceType 16.
                If menuItem = "Send To" AndAlso RSObjectModel.Application.CustomTables.Tables("Services").Select("ServiceType = 16").Length = 0 Then Continue For
                newItem = New ListViewItem(menuItem, 0)
                newItem.Name = menuItem
                newItem.Tag = menuActions(i)
                ListView1.Items.Add(newItem)
            Next
            ' The search uses the item Name, which stays "Compliance" after its Text is replaced
            ' with the configured tab name.
            foundItems = ListView1.Items.Find("Compliance", True)
            If foundItems.Length > 0 Then
                foundItems(0).Text = RSObjectModel.Application.Settings.ComplianceTabName
            End If
            ' The user row is not checked for Nothing here. If the lookup fails, the exception
            ' goes to the catch below.
            If CInt(RRdata.dtUsers.Rows.Find(RRdata.userId).Item("UserStatus")) = 4 Then ToolStripButton1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub ShowDeleteButton(ByVal vis As Boolean)
        Me.ToolStripButton2.Visible = vis
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ' The same button raises 8 for vacancies and 11 for the other kinds.
        If contactType = 3 Then
            RaiseEvent ContactMenuSelect(8)
        Else
            RaiseEvent ContactMenuSelect(11)
        End If
    End Sub
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim dataObj As DataObject = e.Data
        ' The drag data is expected as comma-separated text of a kind, an id and a display name.
        ' Only kind "0" is acted on.
        If dataObj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim dataIds As String() = dataObj.GetData(DataFormats.CommaSeparatedValue, False).Split(",")
            If dataIds.Length < 2 Then Exit Sub
            Dim contactId As String = dataIds(1)
            Select Case dataIds(0)
                Case "0"
                    Dim contRow As DataRow = Datasource.ContactsTable.Rows.Find(Datasource.ActiveContact)
                    If Not contRow Is Nothing Then
                        ' Column 0 of the contact row holds its id, which is compared with the
                        ' dropped id.
                        If contRow.Item(0).ToString = contactId Then
                            MessageBox.Show("Logs share with itself is not valid")
                            Exit Sub
                        End If
                        ' The link runs both ways. For example, if active contact 12 receives
                        ' "0,34,Smith", row 12 gets ImportKey 34 in memory, and the SQL sets
                        ' contact 34's Importkey to 12 in the database. Single quotes are doubled
                        ' before formatting.
                        contRow.Item("ImportKey") = contactId
                        contRow.EndEdit()
                        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set Importkey = '{1}' Where ContactId = '{0}'", contactId.Replace("'", "''"), contRow.Item(0).ToString.Replace("'", "''")))
                        MessageBox.Show("Logs share is set up with " & dataIds(2))
                    End If
            End Select
        End If
    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        ' Every effect is accepted on entry so that DragDrop fires for any data, and the format
        ' check is done there.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        Try
            ' Deselection events are ignored, so moving the selection raises only one code, for
            ' the newly selected item.
            If e.IsSelected = False Then Exit Sub
            RaiseEvent ContactMenuSelect(e.Item.Tag)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ShowDataTablesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowDataTablesToolStripMenuItem.Click
        If RSObjectModel.Application.Settings.IsAdministrator Then
            ' Only administrators get a code: 12 for clients and candidates, 9 for vacancies.
            Select Case contactType
                Case 1, 2
                    RaiseEvent ContactMenuSelect(12)
                Case 3
                    RaiseEvent ContactMenuSelect(9)
            End Select
        End If
    End Sub
    Public Sub CloseDown()
        ' Handlers are removed before the controls are cleared and disposed, so no events reach
        ' the owner during teardown.
        RemoveHandler ToolStripButton1.Click, AddressOf Me.ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ListView1.ItemSelectionChanged, AddressOf ListView1_ItemSelectionChanged
        RemoveHandler ShowDataTablesToolStripMenuItem.Click, AddressOf ShowDataTablesToolStripMenuItem_Click
        RemoveHandler ToolStripMenuItem1.Click, AddressOf ToolStripMenuItem1_Click
        RemoveHandler ListView1.DragEnter, AddressOf ListView1_DragEnter
        RemoveHandler ListView1.DragDrop, AddressOf ListView1_DragDrop
        Me.Controls.Clear()
        ToolStrip1.Items.Clear()
        ToolStrip1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click
        RaiseEvent ContactMenuSelect(5)
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim contRow As DataRow = Datasource.ContactsTable.Rows.Find(Datasource.ActiveContact)
        If Not contRow Is Nothing Then
            ' ImportKey holds the partner contact's id. It is cleared in memory, and the partner's
            ' Importkey is cleared in the database, undoing both sides set by a drop.
            Dim contactId As String = contRow.Item("ImportKey").ToString
            contRow.Item("ImportKey") = ""
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set Importkey = '' Where ContactId = '{0}'", contactId.Replace("'", "''")))
            MessageBox.Show("Logs share is cancelled")
        End If
    End Sub

    Private Sub ExportToFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportToFileToolStripMenuItem.Click
        SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.DefaultExt = ".xml"
        SaveFileDialog1.Title = "Select a data file"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Only the data is written; IgnoreSchema leaves out the table schema.
            Datasource.GetDataSet().WriteXml(SaveFileDialog1.FileName, XmlWriteMode.IgnoreSchema)
        End If
        ' The dialog is disposed after every use, whether or not the user confirmed it.
        SaveFileDialog1.Dispose()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        Datasource.RefreshContact(Datasource.ActiveContact)
    End Sub
End Class
