''' <summary>
''' One worker's record from TempRecordModel: name and birth date, the hours or days worked per
''' client and week over the past year, and the clearances held.
''' </summary>
Public Class TempRecControl
    Private WithEvents Model As TempRecordModel

    Public Sub New(contactId As String)
        InitializeComponent()
        Model = New TempRecordModel(Me)
        Model.GetData(contactId)
    End Sub

    Private Sub Model_DataInput() Handles Model.DataInput
        Dim contacts As DataTable = Model.ModelDataset.Tables("Contacts")
        If contacts.Rows.Count > 0 Then Label1.Text = contacts.Rows(0)("DisplayName").ToString & If(Model.DoB > Date.MinValue, "   born " & Model.DoB.ToString("dd MMM yyyy"), "")
        Dim weeks As New DataView(Model.ModelDataTable) With {.Sort = "WeekEnding DESC"}
        DataGridView1.DataSource = weeks
        DataGridView2.DataSource = Model.Clearances
    End Sub

End Class
