''' <summary>
''' A candidate's bank details: the BankDetails row keyed by the contact, edited in the window's
''' data object and saved with the window; the mailer's bank merge fields read the same columns. A
''' candidate without one gets it on OK.
''' </summary>
Public Class BankForm
    Inherits ContactEdit

    Public Sub New(ByVal Id As String)
        MyBase.New(CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent))
        Text = "Bank Details"
        Dim details As DataTable = DataSource.GetDataSet.Tables("BankDetails")
        Row = details.Rows.Find(Id)
        If Row Is Nothing Then
            Row = details.NewRow
            Row(0) = Id
        End If
        ShowFields("BankName", "AccountName", "SortCode", "AccountNo", "RollNo", "CISNo", "BankAddr1", "BankAddr2", "BankAddr3", "BankPostCode")
    End Sub

    Protected Overrides Function Accepted() As Boolean
        If Row.RowState = DataRowState.Detached Then Row.Table.Rows.Add(Row)
        Return MyBase.Accepted()
    End Function
End Class
