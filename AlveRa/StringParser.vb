''' <summary>
''' Queues search words and quoted phrases in order. The queue is never cleared, so tokens left from
''' an earlier ParseString call come out before new ones.
''' </summary>
Public Class StringParser
    Private outputQ As Queue

    ' Constructor
    Public Sub New()
        outputQ = New Queue()
    End Sub

    ' Function to parse the input string and enqueue tokens
    Public Function ParseString(ByVal inputString As String) As Boolean
        Dim insideQuotes As Boolean = False
        Dim currentToken As New System.Text.StringBuilder()

        Try
            ' Check for null or empty input
            If String.IsNullOrEmpty(inputString) Then
                Return False
            End If

            currentToken.Length = 0 ' Clear the current token

            ' Only letters, digits, spaces, quotes and parentheses matter; other characters are
            ' dropped. For example, "new-york" sales gives newyork and sales.
            For Each ch As Char In inputString
                ' Check for parenthesis and double quotes
                If ch = "(" Or ch = ")" Then
                    If currentToken.Length > 0 Then
                        outputQ.Enqueue(currentToken.ToString())
                        currentToken.Length = 0 ' Reset the token
                    End If
                ElseIf ch = """" Then
                    If insideQuotes Then
                        ' If inside quotes, enqueue the token and reset
                        If currentToken.Length > 0 Then
                            outputQ.Enqueue(currentToken.ToString())
                            currentToken.Length = 0 ' Reset the token
                        End If
                        ' Reset the flag
                        insideQuotes = False
                    Else
                        ' Set the flag and skip the double quote
                        insideQuotes = True
                    End If
                ElseIf ch = " " Then
                    ' Spaces inside quotes stay in the token so a phrase is one token. An unclosed
                    ' quote makes the rest of the text one token.
                    If insideQuotes Then
                        ' If inside quotes, capture the spaces within quotes
                        currentToken.Append(" ")
                    Else
                        ' If not inside quotes, treat as a separator
                        If currentToken.Length > 0 Then
                            outputQ.Enqueue(currentToken.ToString())
                            currentToken.Length = 0 ' Reset the token
                        End If
                    End If
                ElseIf Char.IsLetterOrDigit(ch) Then
                    ' Append alphanumeric characters to the current token
                    currentToken.Append(ch)
                End If
            Next

            ' Enqueue the last token if there is any
            If currentToken.Length > 0 Then
                ' The last token has no separator after it, so it is queued here.
                outputQ.Enqueue(currentToken.ToString())
            End If

            ' Check if there are tokens in the queue
            If outputQ.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Handle any exceptions and return false
            Return False
        End Try
    End Function


    ' Function to dequeue and return the next token
    Public Function GetNextToken() As String
        ' Nothing means there are no more tokens.
        If outputQ.Count = 0 Then
            Return Nothing ' No more tokens in the queue
        Else
            Return CStr(outputQ.Dequeue()) ' Remove and return the next token from the queue
        End If
    End Function


End Class
