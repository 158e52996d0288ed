Imports DevExpress.XtraRichEdit

''' <summary>
''' CV Composer tab: shows a contact's CV from the file store for editing.
''' </summary>
Public Class CVComposer

    Public Property ContactId As String

    Public Property DisplayName As String
        Get
            Return Label1.Text
        End Get
        Set(value As String)
            Label1.Text = value
        End Set
    End Property

    Public Sub ShowCV(ByVal fileRef As String)
        Dim tempFile As String = RRdata.FileServer.ToTempFile(fileRef)
        If tempFile Is Nothing Then
            MessageBox.Show("CV file not found")
            Return
        End If
        Try
            RichEditControl1.Document.LoadDocument(tempFile, DocumentFormat.Undefined)
        Finally
            IO.File.Delete(tempFile)
        End Try
    End Sub

    Public Function CloseQuery() As Boolean
        Return True
    End Function

End Class
