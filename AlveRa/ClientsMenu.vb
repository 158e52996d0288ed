''' <summary>
''' The clients page opened from the side menu: each entry opens the screen for that task.
''' CandidatesMenu and CompaniesMenu give their own entries.
''' </summary>
Public Class ClientsMenu

    ''' <summary>
    ''' Overridden by CompaniesMenu to replace, not extend, these entries. Keys become the node
    ''' labels, so a repeated key would throw ArgumentException while the dictionary is built.
    ''' </summary>
    Protected Overridable Function Entries() As Dictionary(Of String, Action)
        Return New Dictionary(Of String, Action) From {
            {"New Client", Sub() RSObjectModel.Application.Factory.ShowContact("", "New Client", 1)},
            {"My Clients", Sub() RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Clients", 1)},
            {"My Contacts", Sub() RRdata.DisplayForms.ShowForm(GetType(MyContacts), "My Contacts")},
            {"Sales Calls", Sub() RRdata.DisplayForms.ShowForm(GetType(CallList), "Sales Calls")},
            {"Named Lists", Sub() RRdata.DisplayForms.ShowForm(GetType(ListsForm), "Lists")},
            {"Search", Sub() RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search")}}
    End Function

    Private Sub ClientsMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each entry In Entries()
            ' Each node's Tag keeps its Action, so the click handler runs it directly without
            ' matching the label.
            TreeView1.Nodes.Add(New TreeNode(entry.Key) With {.Tag = entry.Value})
        Next
    End Sub

    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Any exception from opening the screen is shown in full, and Finally restores the
            ' default cursor either way.
            CType(e.Node.Tag, Action)()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
