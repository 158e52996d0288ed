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
        DataGridView1.DataSource = BindingSource1
        DataGridView1.Columns("CertificateId").Visible = False
    End Sub

    Private Sub NewCertificate(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
        e.Row("CertificateId") = RSObjectModel.Application.Factory.GetStringKey
    End Sub

    Private Sub Certifications_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If certificates Is Nothing Then Exit Sub
        RemoveHandler certificates.TableNewRow, AddressOf NewCertificate
        DataGridView1.EndEdit()
        BindingSource1.EndEdit()
    End Sub
End Class
