''' <summary>
''' The LinkedIn explorer: the contacts that have a LinkedIn profile link (attachments of type 50).
''' A double-click opens the contact.
''' </summary>
Public Class LinkedInView
    ''' <summary>
    ''' Each type-50 attachment gives one grid row, so a contact with two such attachments appears
    ''' twice.
    ''' </summary>
    Private Const Profiles As String = "Select Contacts.ContactId, Contacts.DisplayName, Contacts.Company, Contacts.Descriptor From Attachments INNER JOIN Contacts ON Contacts.ContactId = Attachments.Id Where Attachments.AttachmentType = 50 Order By Contacts.LastName"

    Public Sub ShowList()
        Try
            Cursor.Current = Cursors.WaitCursor
            DataGridView1.DataSource = RRdata.DataServer.SQLQuery(Profiles)
            ' ContactId and Descriptor are hidden but stay in the bound rows, where the
            ' double-click handler reads them.
            DataGridView1.Columns("ContactId").Visible = False
            DataGridView1.Columns("Descriptor").Visible = False
            DataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A double-click on the column header gives RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim row As DataRowView = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ' A null Descriptor opens the contact as RRModule.Clients. Otherwise its integer value is
        ' passed on.
        RSObjectModel.Application.Factory.ShowContact(row("ContactId").ToString, row("DisplayName").ToString, If(IsDBNull(row("Descriptor")), RRModule.Clients, CInt(row("Descriptor"))))
    End Sub
End Class
