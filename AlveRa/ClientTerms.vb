''' <summary>
''' Records the terms agreed with a client or company (its ClientTerms row, keyed by ContactId) in
''' the active record's data set, fetching the row from the data server when it is not loaded and
''' adding one when there is none. On OK the row is filled and TermsAgreed raised; the caller saves.
''' </summary>
Public Class ClientTerms
    Public Event TermsAgreed(ByVal Id As String)

    Private ReadOnly contactId As String
    Private termsTable As DataTable
    Private terms As DataRow

    Public Sub New(Id As String)
        InitializeComponent()
        contactId = Id
    End Sub

    Private Sub ClientTerms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim data As DataSet = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).GetDataSet
        termsTable = data.Tables("ClientTerms")
        terms = termsTable.Rows.Find(contactId)
        If terms Is Nothing Then
            data.Merge(RRdata.DataServer.SQLQuery("ClientTerms", String.Format("Select * From ClientTerms Where ContactId = '{0}'", contactId.Replace("'", "''"))), True, MissingSchemaAction.Ignore)
            terms = termsTable.Rows.Find(contactId)
        End If
        If terms Is Nothing Then Exit Sub
        If Not terms.IsNull("DateAgreed") Then DateTimePicker1.Value = CDate(terms("DateAgreed"))
        TextBox1.Text = terms("PaymentTerms").ToString
        TextBox2.Text = terms("RebatePeriod").ToString
        TextBox3.Text = terms("Fee").ToString
        TextBox4.Text = terms("Notes").ToString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If terms Is Nothing Then
            terms = termsTable.NewRow
            terms("ContactId") = contactId
            termsTable.Rows.Add(terms)
        End If
        terms("DateAgreed") = DateTimePicker1.Value.Date
        terms("PaymentTerms") = TextBox1.Text.Trim
        terms("RebatePeriod") = TextBox2.Text.Trim
        terms("Fee") = TextBox3.Text.Trim
        terms("Notes") = TextBox4.Text
        terms.EndEdit()
        RaiseEvent TermsAgreed(contactId)
        DialogResult = DialogResult.OK
    End Sub
End Class
