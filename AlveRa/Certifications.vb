''' <summary>
''' Edits the Certificates lookup table: the certificates, clearances and checks that candidates'
''' certifications refer to. New rows get a key; changes stay in the lookup tables, which are saved
''' with them.
''' </summary>
Public Class Certifications
    Private certificates As DataTable
    Private typed As TypedRows

    Private Sub Certifications_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        certificates = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates")
        AddHandler certificates.TableNewRow, AddressOf NewCertificate
        BindingSource1.DataSource = certificates
        BindingSource1.Sort = "Certificate ASC"
        ' A column each of the table's, as a bound grid makes them (TypedRows fills the grid).
        For Each column As DataColumn In certificates.Columns
            DataGridView1.Columns(DataGridView1.Columns.Add(column.ColumnName, column.ColumnName)).DataPropertyName = column.ColumnName
        Next
        typed = New TypedRows(DataGridView1, BindingSource1)
        DataGridView1.Columns("CertificateId").Visible = False
    End Sub

    Private Sub NewCertificate(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
        e.Row("CertificateId") = RSObjectModel.Application.Factory.GetStringKey
    End Sub

    Private Sub Certifications_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If certificates Is Nothing Then Exit Sub
        DataGridView1.EndEdit()
        typed.DeleteRemoved()
        RemoveHandler certificates.TableNewRow, AddressOf NewCertificate
        BindingSource1.EndEdit()
    End Sub
End Class
