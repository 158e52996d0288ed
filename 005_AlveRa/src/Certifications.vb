''' <summary>
''' Edits the Certificates lookup table: the certificates, clearances and checks that candidates'
''' certifications refer to. New rows get a key; changes stay in the lookup tables, which are saved
''' with them.
''' </summary>
Public Class Certifications
    Private certificates As DataTable

    Private Sub Certifications_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        certificates = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates")
        AddHandler certificates.TableNewRow, AddressOf NewCertificate
        BindingSource1.DataSource = certificates
        BindingSource1.Sort = "Certificate ASC"
        ' Mono's grid does not keep a row typed into the new row of a bound grid, so the grid holds
        ' the certificates (each row's Tag) and a last, empty row that a new one is typed into, and
        ' its cells are written back to the certificates.
        For Each column As DataColumn In certificates.Columns
            DataGridView1.Columns.Add(column.ColumnName, column.ColumnName)
        Next
        For Each certificate As DataRowView In BindingSource1
            DataGridView1.Rows(DataGridView1.Rows.Add(certificate.Row.ItemArray)).Tag = certificate.Row
        Next
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.Rows.Add()
        DataGridView1.Columns("CertificateId").Visible = False
        AddHandler DataGridView1.CellValueChanged, AddressOf CertificateChanged
    End Sub

    Private Sub CertificateChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim certificate As DataRow = DataGridView1.Rows(e.RowIndex).Tag
        If certificate Is Nothing Then
            certificate = certificates.NewRow
            certificates.Rows.Add(certificate)
            DataGridView1.Rows(e.RowIndex).Tag = certificate
            DataGridView1.Rows.Add()
        End If
        certificate(e.ColumnIndex) = If(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, DBNull.Value)
    End Sub

    Private Sub NewCertificate(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
        e.Row("CertificateId") = RSObjectModel.Application.Factory.GetStringKey
    End Sub

    Private Sub Certifications_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If certificates Is Nothing Then Exit Sub
        DataGridView1.EndEdit()
        ' Mono's grid removes a row on Delete without telling, so a certificate no longer shown is
        ' deleted here.
        Dim shown As List(Of Object) = DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Tag).ToList
        For Each certificate As DataRowView In BindingSource1.Cast(Of DataRowView).ToList
            If Not shown.Contains(certificate.Row) Then certificate.Delete()
        Next
        RemoveHandler certificates.TableNewRow, AddressOf NewCertificate
        BindingSource1.EndEdit()
    End Sub
End Class
