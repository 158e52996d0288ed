Public Class TelParser

    Dim style As String
    Dim template As String
    Sub New()
        ' Settings row Id=123 supplies the style (StrValue1) and the digit template (StrValue2);
        ' with no such row both stay unset, so ParseTelNo returns its input unchanged.
        Dim v = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select("Id=123")
        If v.Length > 0 Then
            style = v(0)("StrValue1").ToString
            template = v(0)("StrValue2").ToString
        End If
    End Sub
    Sub New(tplate As String)
        template = tplate
        ' An empty style means the UK prefix rule never applies to this instance.
        style = ""
    End Sub
    Function ParseTelNo(number As String) As String

        If String.IsNullOrEmpty(template) Then
            Return number
        End If
        Dim final As New System.Text.StringBuilder

        ' The "+" is kept here, so GetCountryCode can still match "+code" at the start.
        Dim numbers = number.Replace(" ", "").Replace("-", "").Replace("(", "").Replace(")", "").Replace(".", "")

        If number.StartsWith("+") Then
            Dim c = GetCountryCode(numbers)
            If Not String.IsNullOrEmpty(c) Then
                final.Append("+" + c + " ")
                ' If no known code matches, the "+" stays in numbers and is placed into the
                ' template like a digit.
                numbers = numbers.Replace("+" + c, "")
            End If
        End If

        Dim tpl = template
        If style.ToLower = "uk" Then
            If numbers.StartsWith("0203") Or numbers.StartsWith("0207") Or numbers.StartsWith("08") Or numbers.StartsWith("0151") Or numbers.StartsWith("0161") Or numbers.StartsWith("0121") Or numbers.StartsWith("0191") Then
                ' Only this call uses the UK grouping; the instance's template is left as it
                ' was.
                tpl = "XXXX XXX XXXX"
            End If
        End If

        Dim i = 0
        ' Each X takes the next digit and any other character is copied as is. Template "XXX XXX"
        ' with "12345" gives "123 45", because the loop stops after the last digit.
        For Each ch As Char In tpl
            If ch = "X" Then
                If i >= numbers.Length Then Exit For
                final.Append(numbers(i))
                i += 1
                If i = numbers.Length Then Exit For
            Else
                final.Append(ch)
            End If
        Next
        ' Digits left over after the template runs out follow after one space.
        If i < numbers.Length Then final.Append(" ")
        While i < numbers.Length
            final.Append(numbers(i))
            i += 1
        End While
        Return final.ToString

    End Function

    Private Function GetCountryCode(number As String) As String
        Dim codes = {"44", "61", "43", "31", "49", "27", "32", "55", "359", "1", "86", "253", "357", "254", "45", "34", "358", "33", "30", "852", "965", "91", "353", "39", "81", "352", "234", "351", "40", "7", "65", "41", "380", "1"}
        ' The first listed code that prefixes the number wins, so the order of the list decides
        ' which code is chosen.
        For Each c In codes
            If number.StartsWith("+" + c) Then
                Return c
            End If
        Next
        Return ""
    End Function

End Class
