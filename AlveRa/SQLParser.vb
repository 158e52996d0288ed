Imports System.Data.SqlClient

Public Class SQLParser
    ''' <summary>
    ''' The names queue keeps its contents between calls, so each parse adds to earlier results;
    ''' the bracket positions are emptied at the start of each parse, so they are the string's own.
    ''' </summary>
    Dim indexes As New List(Of Integer)
    Dim results As New Queue(Of String)

    Public Function ParseString(inputString As String) As Integer
        indexes.Clear()
        If inputString.IndexOf("[") < 0 Then Return indexes.Count
        indexes.Add(inputString.IndexOf("["))
        Dim i = indexes(0) + 1
        For Each c As Char In inputString.Substring(indexes(0) + 1)
            If c = "[" Then indexes.Add(i)
            i += 1
        Next
        Dim param As String = ""
        For Each Index In indexes
            param = ""
            For Each c As Char In inputString.Substring(Index + 1)
                If c = "]" Then
                    results.Enqueue(param)
                    Exit For
                Else
                    param += c
                End If
            Next
        Next
        ' Counts every '[', including one never closed, so it can exceed the number of names
        ' queued.
        Return indexes.Count
    End Function

    Public Function GetNextParam() As String
        If results.Count = 0 Then
            ' An empty string means no names remain.
            Return ""
        Else
            Return results.Dequeue
        End If
    End Function


End Class
