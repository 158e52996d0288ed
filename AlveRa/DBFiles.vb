''' <summary>
''' Copies file contents between a file service reached through DataFiles and the local disk.
''' ToTempFile fetches a stored file's bytes and writes them into the system temp folder, choosing a
''' numbered name when the plain name is already taken. SaveToFileServer waits for a local file to
''' appear, reads it whole with ToByteArray and passes the bytes to DataFiles.SaveFile. Both public
''' transfer methods return Nothing or False when DataFiles is unset, and their caught exceptions
''' also end in Nothing or False, sometimes after showing a message. AddToDeleteList keeps
''' alTempFiles free of duplicate names.
''' </summary>
Public Class DBFiles


    Public Function ToTempFile(ByVal FileName As String) As String
        Dim fsNew As IO.FileStream
        Dim bwNew As IO.BinaryWriter

        Dim data() As Byte
        Dim binary As String
        Dim Errored As Boolean = False

        binary = ""

        If DataFiles Is Nothing Then
            Return Nothing
        End If
        Try
            If Not DataFiles.FileExists(FileName) Then
                Return Nothing
            End If
            data = DataFiles.GetFile(FileName)
            binary = IO.Path.GetTempPath() & IO.Path.GetFileName(FileName)
            Dim I = 1
            While IO.File.Exists(binary)
                binary = IO.Path.GetTempPath() & IO.Path.GetFileNameWithoutExtension(FileName) & I.ToString & IO.Path.GetExtension(FileName)
                I = I + 1
                If I = 500 Then
                    Return Nothing
                End If
            End While
            fsNew = Nothing
            bwNew = Nothing
            Try
                ' OpenOrCreate creates the file because the loop above only exits on a path that
                ' does not exist yet.
                fsNew = New IO.FileStream(binary, IO.FileMode.OpenOrCreate)
                bwNew = New IO.BinaryWriter(fsNew)
                bwNew.Write(data, 0, data.GetLength(0))
            Catch
                Errored = True
            Finally
                If bwNew IsNot Nothing Then bwNew.Flush()
                If fsNew IsNot Nothing Then fsNew.Close()

                If bwNew IsNot Nothing Then bwNew.Close()
                If bwNew IsNot Nothing Then bwNew.Dispose()
                If fsNew IsNot Nothing Then fsNew.Dispose()
            End Try
        Catch ex As Net.Sockets.SocketException
            RSObjectModel.Application.ShowStatus(Me, "File Service not available")
            Errored = True
        Catch ex1 As IO.IOException
            MessageBox.Show("File may be in use by another program")
            Errored = True
        Catch
            Errored = True
        End Try
        ' A failure caught by either the inner or the outer handler sets Errored, so the caller
        ' gets Nothing instead of the temp path.
        If Errored Then
            Return Nothing
        End If
        Return binary
    End Function
    Public Function SaveToFileServer(SourceFile As String, TargetFile As String) As Boolean
        If DataFiles Is Nothing Then
            Return False
        End If
        Dim count As Integer
        ' Polls every 500 ms and returns False after ten misses, about five seconds, if the source
        ' file never appears.
        While Not IO.File.Exists(SourceFile)
            Threading.Thread.Sleep(500)
            count = count + 1
            If count = 10 Then
                Return False
            End If
        End While
        Try
            Dim buffer() As Byte = ToByteArray(SourceFile)
            Return DataFiles.SaveFile(TargetFile, buffer)
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("File Service not available")
            Return False
        Catch ex1 As IO.IOException
            MessageBox.Show("File may be in use by another program" & ex1.ToString)
            Return False
        Catch ex2 As Exception
            MessageBox.Show(ex2.ToString)
            Return False
        End Try
    End Function
    Public Function ToByteArray(ByVal FileName As String) As Byte()
        Dim fs As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim br As New IO.BinaryReader(fs)
        Dim byteArray As Byte()
        Try
            ' Reads the whole stream in one call, sized from the file length; a read failure
            ' yields Nothing instead of throwing.
            byteArray = br.ReadBytes(CInt(fs.Length))
        Catch
            byteArray = Nothing
        End Try
        br.Close()
        fs.Close()
        Return byteArray
    End Function
    'Remember a temp file for later deletion
    Public Sub AddToDeleteList(FileName As String)
        If alTempFiles.Contains(FileName) Then
            Exit Sub
        End If
        alTempFiles.Add(FileName)
        Exit Sub
    End Sub


End Class
