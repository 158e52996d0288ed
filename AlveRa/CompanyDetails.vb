''' <summary>
''' Edits a company's further details (head count, registration and VAT numbers, fee rates, prepaid
''' days) in the active record's Companies row; fields whose column the table lacks are left out.
''' The caller saves. ShowFields and SaveFields also serve the other field-list dialogs.
''' </summary>
Public Class CompanyDetails
    Private ReadOnly company As DataRow

    Public Sub New(ByVal companyId As String)
        InitializeComponent()
        company = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).FindCompany(companyId)
        If company IsNot Nothing Then ShowFields(DataGridView1, company, "HeadCount:Employees", "CompanyRegNo:Company No", "VATNo:VAT No", "CreditLimit:Fee Rate1 %", "CurrentInvoiceTotal:Fee Rate2 %", "PrePaidDays:PrePaid Days")
    End Sub

    ''' <summary>
    ''' Lists each field ("Column" or "Column:Label") the row's table has as a Label/Value grid row,
    ''' keeping the column name in the row's Tag.
    ''' </summary>
    Friend Shared Sub ShowFields(ByVal grid As DataGridView, ByVal row As DataRow, ByVal ParamArray fields() As String)
        If grid.ColumnCount = 0 Then
            grid.Columns.Add("Field", "Field")
            grid.Columns.Add("Value", "Value")
            grid.Columns(0).ReadOnly = True
        End If
        grid.Rows.Clear()
        For Each field As String In fields
            Dim parts() As String = field.Split(":"c)
            If Not row.Table.Columns.Contains(parts(0)) Then Continue For
            Dim i As Integer = grid.Rows.Add(parts(parts.Length - 1), row(parts(0)).ToString)
            grid.Rows(i).Tag = parts(0)
        Next
    End Sub

    ''' <summary>
    ''' Writes the grid's values back to the row. Returns the label of the first value that does not
    ''' fit its column's type, or "" when all were written.
    ''' </summary>
    Friend Shared Function SaveFields(ByVal grid As DataGridView, ByVal row As DataRow) As String
        grid.EndEdit()
        For Each r As DataGridViewRow In grid.Rows
            If Not SetField(row, CStr(r.Tag), If(r.Cells(1).Value, "").ToString.Trim) Then Return CStr(r.Cells(0).Value)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sets a column from text: empty text gives null, other text is converted to the column's type.
    ''' An unchanged value leaves the row untouched. False when the text does not convert.
    ''' </summary>
    Public Shared Function SetField(ByVal row As DataRow, ByVal column As String, ByVal text As String) As Boolean
        If row(column).ToString = text Then Return True
        Try
            row(column) = If(text = "", DBNull.Value, Convert.ChangeType(text, row.Table.Columns(column).DataType))
            Return True
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Return False
        End Try
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If company IsNot Nothing Then
            Dim wrong As String = SaveFields(DataGridView1, company)
            If wrong <> "" Then
                MessageBox.Show("Please check the value of " & wrong)
                Exit Sub
            End If
            company.EndEdit()
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
