''' <summary>
''' Edits a contact's telephone numbers in the active record's Contacts row. Each number is kept as
''' typed in its template column and with digits only in its number column, as the record form
''' does. The caller saves.
''' </summary>
Public Class EditTels
    Private Shared ReadOnly TelColumns(,) As String = {{"TelTemplate", "WorkTel"}, {"JobCategory", "DirectTel"}, {"MobileTelTemplate", "MobileTel"}, {"HomeTelTemplate", "HomeTel"}}
    Private ReadOnly contact As DataRow

    Public Sub New(ByVal contactId As String, ByVal firstName As String, ByVal lastName As String, ByVal contactType As String)
        InitializeComponent()
        Text = String.Format("Telephone Numbers - {0} {1} ({2})", firstName, lastName, contactType)
        contact = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).FindContact(contactId)
        If contact Is Nothing Then
            Button1.Enabled = False
            Exit Sub
        End If
        Dim boxes() As TextBox = Numbers()
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Text = If(contact.IsNull(TelColumns(i, 0)), contact(TelColumns(i, 1)).ToString, contact(TelColumns(i, 0)).ToString)
        Next
    End Sub

    Public Shared Function Digits(ByVal number As String) As String
        Return New String(number.Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    ''' <summary>
    ''' The template column that keeps the typed form of a number column; Nothing for another column.
    ''' </summary>
    Public Shared Function Template(ByVal column As String) As String
        For i As Integer = 0 To TelColumns.GetUpperBound(0)
            If TelColumns(i, 1) = column Then Return TelColumns(i, 0)
        Next
        Return Nothing
    End Function

    Private Function Numbers() As TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4}
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim boxes() As TextBox = Numbers()
        For i As Integer = 0 To boxes.Length - 1
            Dim typed As String = boxes(i).Text.Trim
            If contact(TelColumns(i, 0)).ToString = typed AndAlso contact(TelColumns(i, 1)).ToString = Digits(typed) Then Continue For
            contact(TelColumns(i, 0)) = typed
            contact(TelColumns(i, 1)) = Digits(typed)
        Next
        contact.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
