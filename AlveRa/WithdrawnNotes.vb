''' <summary>
''' Collects a withdrawal note and rejects text that is not mostly letters. On OK, notes holds the
''' text prefixed by the date, the short time, RRdata.sShortUser and a Withdrawn/Not Interested
''' heading.
''' </summary>
Public Class WithdrawnNotes
  
    Public notes As String
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrEmpty(RichTextBox1.Text.Trim()) Then
            MessageBox.Show("Please enter the required details !")
            Exit Sub
        End If
        ' Passing the first character alone requires it to be a letter, because one non-letter
        ' fails the ratio test.
        If ValidateNotes(RichTextBox1.Text.Trim().Substring(0, 1)) = False Then
            MessageBox.Show("Please enter the required details correctly !")
            Exit Sub
        End If
        If ValidateNotes(RichTextBox1.Text.Trim()) = False Then
            MessageBox.Show("Please enter the required details correctly !")
            Exit Sub
        End If

        ' The prefix is built from the untrimmed text, so leading blank lines are kept.
        notes = Date.Today.ToString("dd MMM yyyy") & " " & DateTime.Now.ToShortTimeString & " " & RRdata.sShortUser & ": Withdrawn/Not Interested:" & Environment.NewLine & Environment.NewLine & RichTextBox1.Text

        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Function ValidateNotes(text As String) As Boolean
        Dim trimmedText As String = text.Trim()
        Dim nonChars As Integer = trimmedText.Count(Function(p) Not [Char].IsLetter(p))
        ' Rejects text with no letters, or with fewer letters than non-letters. "ab 1" has 2
        ' letters and 2 others and passes, while "a 12" has 1 letter and 3 others and fails.
        If trimmedText.Count() = nonChars Or trimmedText.Count() - nonChars < nonChars Then
            Return False
        End If
        Return True
    End Function
End Class
