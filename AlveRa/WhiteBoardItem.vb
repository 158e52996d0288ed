''' <summary>
''' Edits one whiteboard entry, a row of the Whiteboard's DiaryTable (the active document's data
''' object), found by its key. The values go into the row on OK.
''' </summary>
Public Class WhiteBoardItem
    Private ReadOnly entry As DataRow

    Public Sub New(Id As String)
        InitializeComponent()
        entry = CType(RSObjectModel.Application.ActiveDocument.DataObject, DataTable).Rows.Find(Id)
    End Sub

    Private Sub WhiteBoardItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If entry Is Nothing Then
            Button1.Enabled = False
            Exit Sub
        End If
        Text = "Whiteboard - " & entry("Username").ToString
        If Not entry.IsNull("ItemDate") Then DateTimePicker1.Value = CDate(entry("ItemDate"))
        TextBox1.Text = entry("Subject").ToString
        TextBox2.Text = entry("Text").ToString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        entry("ItemDate") = DateTimePicker1.Value
        entry("Subject") = TextBox1.Text.Trim
        entry("Text") = TextBox2.Text
        entry.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
