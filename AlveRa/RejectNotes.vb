''' <summary>
''' Dialog that collects rejection notes. On OK it checks that the text is not blank, starts with a
''' letter and is mostly letters. It then stores a dated, user-stamped header plus the text in the
''' public notes field, so the caller can read it after DialogResult.OK.
''' </summary>
Public Class RejectNotes
    Public notes As String
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If String.IsNullOrEmpty(RichTextBox1.Text.Trim) Then
            MessageBox.Show("Please enter the required details !")
            Exit Sub
        Else
            ' Checking only the first character passes only if it is a letter: a digit such as "5"
            ' counts 1 non-letter out of length 1 and fails.
            If Not ValidateNotes(RichTextBox1.Text.Trim.Substring(0, 1)) Then
                MessageBox.Show("Please enter the required details correctly !")
                Exit Sub
            Else
                If Not ValidateNotes(RichTextBox1.Text.Trim()) Then
                    MessageBox.Show("Please enter the required details correctly !")
                    Exit Sub
                Else
                    ' The trimmed text is only validated; the untrimmed text is what gets stored,
                    ' after a blank line following the header.
                    notes = DateTime.Today.ToString("dd MMM yyyy") & " " & DateTime.Now.ToShortTimeString & " " & RRdata.sShortUser & ": " & "Rejected/Offer Rejected:" & Environment.NewLine & Environment.NewLine & RichTextBox1.Text
                    DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub
    Private Function ValidateNotes(text As String) As Boolean
        Dim Ref = text.Trim()
        ' Spaces and punctuation count as non-letters too. For example, "ab12" has 2 letters and 2
        ' others, so 2 < 2 is false and it passes, while "a123" gives 1 < 3 and fails.
        Dim numberOfDigits = Ref.Count(Function(p) Not Char.IsLetter(p))
        If numberOfDigits = text.Trim().Count() Or ((text.Trim().Count()) - numberOfDigits < numberOfDigits) Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
