''' <summary>
''' The Leads explorer: the user's open leads; a double-click shows the lead in the Leads tab.
''' </summary>
Public Class LeadsActions

    Public Sub RefreshLeads()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim leads As New DataView(RRdata.DataServer.SQLQuery("Select * From Leads Where Closed = 'False'"))
            leads.RowFilter = String.Format("Username1 = '{0}' OR Username2 = '{0}'", RRdata.sLogInName.Replace("'", "''"))
            leads.Sort = "LeadDate DESC"
            DataGridView1.DataSource = leads
            For Each column As DataGridViewColumn In DataGridView1.Columns
                column.Visible = {"LeadDate", "Company", "Position", "Status"}.Contains(column.Name)
            Next
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            DataGridView1.PerformLayout()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim leadsTab As LeadsForm2 = CType(RRdata.DisplayForms.ShowForm(GetType(LeadsForm2), "Leads Tracker"), LeadsForm2)
        leadsTab.ShowLead(DataGridView1.Rows(e.RowIndex).Cells("LeadId").Value.ToString)
    End Sub
End Class
