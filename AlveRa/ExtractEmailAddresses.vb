Imports System.Text.RegularExpressions

''' <summary>
''' Lists the e-mail addresses found in CV files: files in the data service's store (AddFile with
''' a store reference), files on this PC, and the new CVs waiting in the local folder (GetNewCVs).
''' A file's bytes are searched as stored, so addresses inside compressed formats (docx, pdf) are
''' not found.
''' </summary>
Public Class ExtractEmailAddresses
    Private ReadOnly files As New List(Of String)

    Public Sub AddFile(fileRef As String)
        files.Add(fileRef)
    End Sub

    Public Sub GetNewCVs()
        If Not String.IsNullOrEmpty(RRdata.sNewCVs) AndAlso IO.Directory.Exists(RRdata.sNewCVs) Then files.AddRange(IO.Directory.GetFiles(RRdata.sNewCVs))
    End Sub

    ''' <summary>
    ''' The distinct addresses in the text, in lower case and in order of first appearance.
    ''' </summary>
    Friend Shared Function FindAddresses(text As String) As List(Of String)
        Return Regex.Matches(text, "[A-Za-z0-9._%+-]+@[A-Za-z0-9-]+(\.[A-Za-z0-9-]+)*\.[A-Za-z]{2,}").Cast(Of Match).Select(Function(m) m.Value.ToLower).Distinct.ToList
    End Function

    ''' <summary>
    ''' Read as Latin-1 with NULs dropped, so 8-bit and UTF-16 text (old Word files) both match.
    ''' </summary>
    Private Shared Function ReadText(file As String) As String
        Dim local As String = If(IO.File.Exists(file), file, RRdata.FileServer.ToTempFile(file))
        If local Is Nothing Then Return ""
        Return System.Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(local)).Replace(ChrW(0), "")
    End Function

    Private Sub ShowAddresses()
        Dim found As New List(Of String)
        Cursor.Current = Cursors.WaitCursor
        For Each f As String In files
            Try
                found.AddRange(FindAddresses(ReadText(f)))
            Catch ex As Exception
                RSObjectModel.Application.ShowStatus(Me, "Cannot read " & f)
            End Try
        Next
        Cursor.Current = Cursors.Default
        TextBox1.Lines = found.Distinct.ToArray
        Label1.Text = TextBox1.Lines.Length.ToString & " addresses in " & files.Count.ToString & " files"
    End Sub

    Private Sub ExtractEmailAddresses_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ShowAddresses()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Using dlg As New OpenFileDialog With {.Multiselect = True, .InitialDirectory = RRdata.sMyCVs, .Filter = "CV files(*.htm;*.doc;*.rtf;*.txt)|*.htm;*.html;*.doc;*.rtf;*.txt|All files|*.*"}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            files.AddRange(dlg.FileNames)
        End Using
        ShowAddresses()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TextBox1.Text <> "" Then Clipboard.SetText(TextBox1.Text)
    End Sub
End Class
