''' <summary>
''' Edits the latest offer of a shortlist record in the active record's Offers table (the row the
''' caller has just added, or the one it has loaded). The values go into the row on OK; the
''' caller saves it.
''' </summary>
Public Class OfferDetails
    Private ReadOnly offer As DataRow

    Public Sub New(shortListId As String)
        InitializeComponent()
        Dim data As DataSet = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).GetDataSet
        offer = FindOffer(data.Tables("Offers"), shortListId)
    End Sub

    ''' <summary>
    ''' The offer of the shortlist record with the latest DateOffered, or Nothing.
    ''' </summary>
    Friend Shared Function FindOffer(offers As DataTable, shortListId As String) As DataRow
        Dim rows As DataRow() = offers.Select(String.Format("ShortlistId = '{0}'", shortListId.Replace("'", "''")), "DateOffered DESC")
        Return If(rows.Length = 0, Nothing, rows(0))
    End Function

    Private Sub OfferDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.DisplayMember = "TypeValue"
        ComboBox1.DataSource = RRdata.menuSource.Currencies
        If offer Is Nothing Then
            Button1.Enabled = False
            Exit Sub
        End If
        TextBox1.Text = offer("Position").ToString
        If Not offer.IsNull("DateOffered") Then DateTimePicker1.Value = CDate(offer("DateOffered"))
        If Not offer.IsNull("SalaryOffered") Then NumericUpDown1.Value = Math.Max(0, Math.Min(NumericUpDown1.Maximum, CDec(offer("SalaryOffered"))))
        ComboBox1.Text = offer("Currency").ToString
        TextBox2.Text = offer("Benefits").ToString
        ComboBox2.Text = offer("OfferStatus").ToString
        TextBox3.Text = offer("Notes").ToString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        offer("Position") = TextBox1.Text.Trim
        offer("DateOffered") = DateTimePicker1.Value
        offer("SalaryOffered") = CInt(NumericUpDown1.Value)
        offer("Currency") = ComboBox1.Text
        offer("Benefits") = TextBox2.Text.Trim
        offer("OfferStatus") = ComboBox2.Text
        offer("Notes") = TextBox3.Text
        offer.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
