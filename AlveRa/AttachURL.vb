''' <summary>
''' Dialog that collects a URL and a label, storing both and closing with OK only when the URL box
''' is non-empty; otherwise it closes with Cancel, so callers should read URL and LinkLabel after an
''' OK result.
''' </summary>
Public Class AttachURL
  Private url1 As String = ""
  Private urlLabel As String = ""
  ReadOnly Property URL As String
    Get
      URL = url1
    End Get
  End Property
  ReadOnly Property LinkLabel
    Get
      LinkLabel = urlLabel
    End Get
  End Property

  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    Button1.Focus()
    ' An empty URL cancels and leaves both stored values unchanged.
    If String.IsNullOrEmpty(TextBox1.Text) Then
      DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
      Exit Sub
    End If

    url1 = TextBox1.Text
    urlLabel = TextBox2.Text
    DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
End Class
