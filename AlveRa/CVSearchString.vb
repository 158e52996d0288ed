''' <summary>
''' Collects a boolean search expression in RichTextBox1 and hands it back through the public
''' SearchString field. AddTextItem appends each term typed in TextBox1, wrapping terms that contain
''' a space in double quotes and joining terms with " AND " or " OR " depending on RadioButton1.
''' Button5 flips operators through SwapOperator, which leaves quoted terms untouched. Button2
''' copies the text to SearchString and closes with OK, while Button3 empties SearchString and
''' closes with Cancel, so callers should read SearchString only after an OK result.
''' </summary>
Public Class CVSearchString

    Public SearchString As String = ""

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        If RichTextBox1.SelectedText.StartsWith("OR") Then
            RichTextBox1.SelectedText = "AND "
        ElseIf RichTextBox1.SelectedText.StartsWith("AND") Then
            RichTextBox1.SelectedText = "OR "
        Else
            ' AND is tried first, and OR is tried only if that changed nothing: "a AND b OR c"
            ' becomes "a OR b OR c", and "a OR c" becomes "a AND c".
            Dim flipped As String = SwapOperator(RichTextBox1.Text, " AND ", " OR ")
            If flipped = RichTextBox1.Text Then flipped = SwapOperator(RichTextBox1.Text, " OR ", " AND ")
            If flipped <> RichTextBox1.Text Then
                RichTextBox1.Text = flipped
            End If

        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        SearchString = RichTextBox1.Text


        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click



        SearchString = ""

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        AddTextItem()

    End Sub
    Private Sub TextBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        If e.KeyCode = Keys.Enter Then
            AddTextItem()

        End If

    End Sub
    Private Sub AddTextItem()
        If TextBox1.Text.Trim = "" Then Exit Sub
        Dim item As String = TextBox1.Text.Trim
        ' A multi-word term is quoted so that it stays one term and is skipped by SwapOperator:
        ' sql server becomes "sql server".
        If item.IndexOf(" ") >= 0 Then
            item = """" & item & """"
        End If
        If RichTextBox1.TextLength = 0 Then
            RichTextBox1.Text = item

        Else
            If RadioButton1.Checked Then

                RichTextBox1.Text &= " AND "
            Else
                RichTextBox1.Text &= " OR "
            End If

            RichTextBox1.Text &= item

        End If

        TextBox1.Clear()
    End Sub

    ' Replaces a joining operator only outside quoted items.
    Private Function SwapOperator(text As String, fromOp As String, toOp As String) As String
        ' After splitting on quotes, the even-indexed parts lie outside quotes: a AND "b AND c"
        ' gives ["a AND ", "b AND c", ""], so only the first AND is replaced.
        Dim parts() As String = text.Split(""""c)
        For i As Integer = 0 To parts.Length - 1 Step 2
            parts(i) = parts(i).Replace(fromOp, toOp)
        Next
        Return String.Join("""", parts)
    End Function

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        RichTextBox1.Clear()

    End Sub

End Class
