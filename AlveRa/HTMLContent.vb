''' <summary>
''' Hosts an HTML email editor: on load it sets the editor's charset and body style, and HTMLBody
''' reads or replaces the body HTML. Salutations and template files are inserted at the editor's
''' caret, and UpLoadImages sends local images by FTP. A status handler confirms success so the user
''' knows they can send. Clicking the editor's image button raises ImageAdded for the host, and
''' CloseDown disposes the editor, so the control is finished after it.
''' </summary>
Public Class HTMLContent
    Public Event ImageAdded()

    Private Sub HTMLContent_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim fontName = "Calibri"
        ' fontSize is interpolated into the style, so "11" gives "FONT-SIZE: 11pt".
        Dim fontSize As Object = "11"
        WinFormHtmlEditor1.Charset = "UTF-8"
        WinFormHtmlEditor1.BodyStyle =
                    $"FONT-SIZE: {fontSize}pt; CURSOR: default; FONT-FAMILY: '{fontName}'; BACKGROUND-COLOR: transparent"

    End Sub
    Property HTMLBody() As String
        Get
            Return WinFormHtmlEditor1.Content.GetBodyHtml(False)
        End Get
        Set(value As String)
            WinFormHtmlEditor1.Content.SetBodyHtml(value)
        End Set
    End Property

    Private Sub WinFormHtmlEditor1_StatusChanged(sender As Object, e As SpiceLogic.HtmlEditorControl.Domain.BOs.EditorEventArgs.StatusChangedEventArgs) Handles WinFormHtmlEditor1.StatusChanged
        ' The status is matched case-insensitively, so only messages beginning with "success" show
        ' the confirmation.
        If Not e.StatusMessage.ToLower.StartsWith("starting") AndAlso e.StatusMessage.ToLower.StartsWith("success") Then
            MessageBox.Show("Images uploaded to web site - you can now Send")
        End If
    End Sub

    Sub UpLoadImages()
        Try
            WinFormHtmlEditor1.Content.FTPUploadLocalImagesAndUpdateHtmlWithAbsoluteUrlsAsync()
        Catch ex As Exception
            ' Any exception is shown in full in a message box instead of being rethrown.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Sub AddSalutation(salute As String)
        WinFormHtmlEditor1.Content.InsertText(salute)

    End Sub
    Sub TemplateSelected(filename As String)
        ' Extensions are matched case-insensitively against files in Templates\Emails. For
        ' example, "Intro.TXT" is inserted as plain text, "Intro.HTM" as HTML, and any other type
        ' only shows a message.
        If filename.ToLower.EndsWith(".txt") Then
            WinFormHtmlEditor1.Content.InsertText(RRdata.DataFiles.GetFileAsString("Templates\Emails\" & filename))
        ElseIf filename.ToLower.EndsWith(".html") Or filename.ToLower.EndsWith(".htm") Then
            WinFormHtmlEditor1.Content.InsertHtml(RRdata.DataFiles.GetFileAsString("Templates\Emails\" & filename), False)
        Else
            MessageBox.Show("Template file must be of type html")
        End If

    End Sub

    Private Sub WinFormHtmlEditor1_BtnImage_Click(sender As Object, e As EventArgs) Handles WinFormHtmlEditor1.BtnImage.Click
        RaiseEvent ImageAdded()
    End Sub
    Sub CloseDown()
        Me.WinFormHtmlEditor1.Dispose()

    End Sub
End Class
