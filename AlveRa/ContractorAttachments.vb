' Shows a contact's file attachments as icons and lets the user add, view, download and remove
' them. Files come in by drag and drop or a file dialog. Each one is copied to the file server
' under a per-contact folder, and a new Attachments row then records its server path. The data
' source raises OnOpenContact, which sets the contact Id and the filtered DataView.
' ShowAttachments, AddAttachment and the menu handlers all depend on that state, so a contact must
' be opened before any of them run. Removing a row only marks it deleted in the dataset. EndEdit
' retries any queued temp-file uploads, and CloseDown detaches every handler before the control
' closes.
Imports system.IO
Imports System.ComponentModel
Imports System.Text.Encoding

Imports word = Microsoft.Office.Interop.Word



Public Class ContractorAttachments

    ''' <summary>
    ''' Shared business component from the active document; it supplies the dataset, the contact and
    ''' attachment tables, new attachment rows and the temp-file delete list.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Stays Nothing until the first OnOpenContact creates it; ShowAttachments rewrites its filters
    ''' on every refresh.
    ''' </summary>
    Private dvAttached As DataView
    Private drContact As DataRow
    ''' <summary>
    ''' Holds the current month as two digits followed by the four-digit year, formatted under a
    ''' fixed culture in the constructor.
    ''' </summary>
    Private monthFolder As String
    ''' <summary>
    ''' Key of the open contact; used both in the view's row filter and in the server folder name.
    ''' </summary>
    Private contactId As String
    ''' <summary>
    ''' Server-relative path of the file most recently attached by one of the add paths.
    ''' </summary>
    Private attachedFile As String
    ''' <summary>
    ''' Ensures the view and its ListChanged handler are created only once, however many contacts
    ''' are opened.
    ''' </summary>
    Private IsSetup As Boolean = False
    Dim tempfiles As New List(Of String)
    Dim newFiles As New List(Of String)

    Dim WinWord As word.Application
    Dim wordDoc As word.Document


    Dim Excel As Excel.Application


    ''' <summary>
    ''' Raised with a local temp-file path so the host can display the file.
    ''' </summary>
    Public Event ShowFile(ByVal FileRef As String)

    Public Sub New()
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        ' Registers this control with the data source for editing and for close notification
        ' before the dataset is read.
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        dsData = Datasource.GetDataSet
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        ListView1.View = View.LargeIcon
        ListView1.LargeImageList = ImageList1
        Dim oldCI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Forces en-US only while formatting the month folder; the Finally block restores the
            ' previous culture even when formatting throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = _
                New System.Globalization.CultureInfo("en-US")
            monthFolder = DateTime.Today.ToString("MMyyyy")
        Catch ex As Exception

        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
        End Try

        ' Wired here with AddHandler rather than with a Handles clause.
        AddHandler ListView1.DoubleClick, AddressOf ListView1_DoubleClick
    End Sub

    Private Sub OnOpenContact(ByVal Id As String)
        Try

            ' The first call builds the view over the Attachments table and subscribes to
            ' ListChanged; later calls reuse both.
            If Not IsSetup Then
                dvAttached = New DataView(dsData.Tables("Attachments"))
                AddHandler dvAttached.ListChanged, AddressOf ListChanged
                Datasource.EditStart(Me)
                IsSetup = True
            End If
            contactId = Id
            ' Looks the contact up by primary key; the result is Nothing when the Id is not in the
            ' table.
            drContact = Datasource.ContactsTable.Rows.Find(Id)

            ShowAttachments()
        Catch ex As Exception
        End Try
    End Sub


    Public Sub ShowAttachments()

        ' Detaches ListChanged while the filter and list are rebuilt, so changing the view cannot
        ' re-enter this method; the Finally block always reattaches it, including after the early
        ' Return.
        RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
        ListView1.Items.Clear()
        Try

            dvAttached.RowStateFilter = DataViewRowState.CurrentRows
            ' Keeps only this contact's rows with a type of 60 or more; for contactId "C1" the
            ' filter is "Id = 'C1' AND AttachmentType>59".
            dvAttached.RowFilter = String.Format("Id = '{0}' AND AttachmentType>59", contactId)
            If dvAttached.Count = 0 Then
                Return
            End If

            Dim lvitem As ListViewItem = Nothing

            For Each rv As DataRowView In dvAttached

                If rv.Row.RowState <> DataRowState.Deleted Then

                    lvitem = Nothing

                    ' Maps the type to an image index: 60 gives 0 (text or Word), 61 gives 1
                    ' (Excel) and 62 gives 2 (PDF). Any other type of 60 or more leaves the
                    ' method, so rows after it in the view are not listed.
                    Select Case rv("AttachmentType")

                        Case 60
                            lvitem = ListView1.Items.Add( _
                                                   rv("Filename").ToString, 0)
                        Case 61
                            lvitem = ListView1.Items.Add( _
                                                      rv("Filename").ToString, 1)
                        Case 62 ' pdf 
                            lvitem = ListView1.Items.Add( _
                                                      rv("Filename").ToString, 2)
                        Case Else
                            Exit Sub
                    End Select

                    If lvitem IsNot Nothing Then
                        ' Stores the row's first column; the click and menu handlers pass this
                        ' value to Rows.Find, so it must be the Attachments table's key.
                        lvitem.Tag = rv(0)
                    End If

                End If

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            AddHandler dvAttached.ListChanged, AddressOf ListChanged
        End Try

    End Sub

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)

        Try
            ' Only additions trigger a refresh; deletions are handled by callers that call
            ' ShowAttachments themselves.
            If e.ListChangedType = ListChangedType.ItemAdded Then
                ShowAttachments()
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "Drag and Drop"

    Private Sub ListView1_DragEnter(sender As Object, e As DragEventArgs) Handles ListView1.DragEnter

        e.Effect = DragDropEffects.All

    End Sub

    ''' <summary>
    ''' Checks three drag payloads in turn: files dropped from the shell, a serialised ListView
    ''' selection with a source path, and comma-separated text. The first payload that matches is
    ''' handled, and then the method returns.
    ''' </summary>
    Private Sub ListView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop

        Dim obj As DataObject = e.Data
        Dim FilesInfo(4) As String
        Dim Filenames As String()

        Dim ddItems(4) As String
        Dim AttachmentType As Integer

        Try

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then

                Filenames = e.Data.GetData(DataFormats.FileDrop)

                ' Only the first dropped file is used; any others in the drop are ignored.
                FilesInfo(0) = Filenames(0)
                FilesInfo(1) = ""
                ' Takes the text after the last backslash, so "C:\docs\cv.pdf" yields "cv.pdf".
                FilesInfo(2) = Filenames(0).Substring(Filenames(0).LastIndexOf("\") + 1)
                FilesInfo(3) = ""
                ' .txt, .rtf, .doc and .docx give 60, .pdf gives 62, and .xls and .xlsx give 61.
                ' Anything else gets 14, which is attached but falls below the list's filter of 60
                ' and up.
                Select Case System.IO.Path.GetExtension(FilesInfo(0)).ToLower()
                    Case ".txt", ".rtf", ".docx", ".doc"
                        AttachmentType = 60
                    Case ".pdf"
                        AttachmentType = 62
                    Case ".xlsx", ".xls"
                        AttachmentType = 61

                    Case Else
                        AttachmentType = 14
                End Select

                Dim ddItems2(3) As String

                ' Builds the contact's server folder with slashes turned into dashes; contactId
                ' "A/B" gives "Vacancies\Files\A-B\".
                ddItems2(1) = "Vacancies\Files\" + contactId.Replace("\", "-").Replace("/", "-") + "\"
                ddItems2(2) = Filenames(0).Substring(Filenames(0).LastIndexOf("\") + 1)

                Try
                    Dim Folder As String = ddItems2(1)
                    attachedFile = Folder + Filenames(0).Substring(Filenames(0).LastIndexOf("\") + 1)

                    ' The row is added only when the server copy succeeds, and its Ref is that
                    ' server path.
                    If FileServer.SaveToFileServer(Filenames(0), Folder + Path.GetFileName(Filenames(0))) Then
                        ddItems2(0) = attachedFile
                        AddAttachment(ddItems2, AttachmentType)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
                Return
            End If


            ' Items with image index 0 are treated as folders, and every file inside is attached.
            ' Other items are attached as single files. Sourcepath is joined directly to the
            ' names, so it must end with a separator.
            If obj.GetDataPresent("Serializable", False) Then

                Dim Sourcepath = CStr(e.Data.GetData("String", False))
                Dim SelectedItems As ListView.SelectedListViewItemCollection = e.Data.GetData("Serializable", False)

                Try
                    For Each Item As ListViewItem In SelectedItems

                        If Item.ImageIndex = 0 Then
                            Dim folderName As String = Item.Text

                            Dim diSource As New IO.DirectoryInfo(Sourcepath + folderName)
                            diSource.Refresh()
                            Dim files As IO.FileInfo() = diSource.GetFiles()
                            ' An empty folder only shows a message; the loop below then finds
                            ' nothing to add.
                            If files.Length = 0 Then
                                MessageBox.Show("no files in folder")
                            End If
                            Dim file As System.IO.FileInfo
                            For Each file In files

                                FilesInfo(0) = Sourcepath + folderName + "\" + file.Name
                                FilesInfo(1) = folderName
                                FilesInfo(2) = file.Name
                                ' These rows get type 1, which is below the list filter, so they
                                ' are stored but not shown here.
                                AddAttachment(FilesInfo, 1)

                            Next

                        Else

                            FilesInfo(0) = Sourcepath + Item.Text
                            attachedFile = FilesInfo(0)
                            FilesInfo(1) = Sourcepath
                            FilesInfo(2) = Item.Text

                            AddAttachment(FilesInfo, 1)

                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show("Cannot move files")
                End Try

                Return
            End If

            If obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then

                ' Expected fields are the source code, Ref, Folder and Filename; a comma inside
                ' any field shifts the fields that follow it.
                Dim DragArray() As String = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")

                Try
                    Select Case DragArray(0)
                        Case "2", "3", "4", "8", "14", "22", "23"
                            FilesInfo(0) = DragArray(1)
                            attachedFile = FilesInfo(0)
                            FilesInfo(1) = DragArray(2)
                            FilesInfo(2) = DragArray(3)

                            ' The file extension picks 62, 60 or 61; a file with any other
                            ' extension adds no row.
                            If DragArray(3).ToString.ToLower.EndsWith(".pdf") Then
                                AddAttachment(FilesInfo, 62) ' pdf
                            ElseIf DragArray(3).ToLower.EndsWith(".doc") Or DragArray(3).ToLower.EndsWith(".docx") Then
                                AddAttachment(FilesInfo, 60) ' docx
                            ElseIf DragArray(3).ToLower.EndsWith(".xls") Or DragArray(3).ToLower.EndsWith(".xlsx") Then
                                AddAttachment(FilesInfo, 61) ' xlsx
                            ElseIf DragArray(3).ToLower.EndsWith(".rtf") Or DragArray(3).ToLower.EndsWith(".txt") Then
                                AddAttachment(FilesInfo, 60)
                            End If

                        Case Else
                            Exit Sub

                    End Select


                Catch exSock As System.Net.Sockets.SocketException
                    MessageBox.Show("Data Service not available")
                    Exit Sub
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                    Exit Sub
                End Try

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Fills a new attachment row: ddItems(0) becomes Ref, (1) Folder and (2) Filename, with Type
    ''' 0, empty Text and the current time. It commits the row, refreshes the list and returns the
    ''' row's first column. It returns Nothing after showing an error.
    ''' </summary>
    Public Function AddAttachment(ByVal ddItems As String(), ByVal Type As Integer) As String

        Try

            Dim attachRow As DataRow = Datasource.GetNewAttachment()
            attachRow("Id") = contactId
            attachRow("Type") = 0
            attachRow("AttachmentType") = Type
            attachRow("Ref") = ddItems(0)
            attachRow("Folder") = ddItems(1)
            attachRow("Filename") = ddItems(2)
            attachRow("Text") = ""
            attachRow("DateAttached") = DateTime.Now
            ' Ends the row edit before the refresh, so the view sees the completed values.
            attachRow.EndEdit()

            ShowAttachments()

            Return attachRow(0)

        Catch exSock As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")

            Return Nothing

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing

        End Try

    End Function

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' Show joined Date attached in Status Bar

        Dim selectedItems = ListView1.SelectedItems

        ' With nothing selected, the status text is cleared.
        If selectedItems.Count = 0 Then
            RSObjectModel.Application.ShowStatus(Me, "")
            Return
        End If

        Dim attDr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
        If attDr IsNot Nothing Then
            If attDr.RowState <> DataRowState.Deleted Then
                Dim filename As String = Path.GetFileName(attDr("Ref").ToString)
                Dim dateAttached As DateTime = CDate(attDr("DateAttached"))
                ' Shows the file name part of Ref and the attach date formatted as day, short
                ' month name and four-digit year.
                RSObjectModel.Application.ShowStatus(Me, filename + " -- Date attached: " + dateAttached.ToString("dd MMM yyyy"))
            End If
        End If


    End Sub

    ' Write Text file Back to filestore
    Public Sub EndEdit()

        Try

            ' tempfiles and newFiles are parallel lists: tempfiles(x) is written to newFiles(x),
            ' so both must always grow together. Each temp copy is queued for deletion once it is
            ' saved; one the server did not take is kept for the next EndEdit.
            If tempfiles.Count > 0 Then
                ' Failures are collected in separate lists because the originals are still being
                ' read; after the loop, only the failed pairs are put back, in their original
                ' order.
                Dim failedTemp As New List(Of String)
                Dim failedNew As New List(Of String)
                For x = 0 To tempfiles.Count - 1
                    If FileServer.SaveToFileServer(tempfiles(x), newFiles(x)) Then
                        Datasource.AddToDeleteList(tempfiles(x))
                    Else
                        failedTemp.Add(tempfiles(x))
                        failedNew.Add(newFiles(x))
                    End If
                Next
                tempfiles.Clear()
                newFiles.Clear()
                tempfiles.AddRange(failedTemp)
                newFiles.AddRange(failedNew)
                If failedTemp.Count > 0 Then MessageBox.Show("One or more edited documents could not be saved to the server")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Expects a contact to have been opened, because dvAttached is dereferenced. Once it runs,
    ''' Datasource is Nothing, so no other method of this control can be used afterwards.
    ''' </summary>
    Public Sub CloseDown()

        RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact

        ' These handlers come from Handles clauses, so they are removed explicitly before
        ' ListView1 is disposed.
        RemoveHandler ListView1.DragEnter, AddressOf ListView1_DragEnter
        RemoveHandler ListView1.DragDrop, AddressOf ListView1_DragDrop

        ListView1.Items.Clear()
        ListView1.Dispose()
        dvAttached.Dispose()
        dsData = Nothing
        Datasource = Nothing

        Try
            Me.Close()

        Catch ex As Exception
            MessageBox.Show("Error closing")

        End Try

    End Sub

    Private Sub BrowseFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BrowseFilesToolStripMenuItem.Click

        Dim fileEntry As String = ""
        ' Held as a String and converted back to Integer when passed to SaveAttachment; for
        ' example, "61" arrives as 61.
        Dim attachmentType As String = 1
        Dim fileDialog As OpenFileDialog = Nothing

        Try
            fileDialog = New OpenFileDialog()
            fileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            fileDialog.Filter = "All files (*.*)|*.*"
            fileDialog.RestoreDirectory = False
            fileDialog.Title = "Select a Word file, Excel file or PDF"
            fileDialog.Multiselect = False

            Dim fileName As String
            If fileDialog.ShowDialog() = DialogResult.OK Then
                fileName = fileDialog.FileName

                If String.IsNullOrWhiteSpace(fileName) Then Return
                ' A file with no extension is ignored without any message.
                If IO.Path.HasExtension(fileName) Then
                    fileEntry = (IO.Path.GetExtension(fileName)).ToLower()

                    Select Case fileEntry
                        Case ".txt", ".rtf", ".docx", ".doc"
                            attachmentType = CStr(60)
                        Case ".xlsx", ".xls"
                            attachmentType = CStr(61)
                        Case ".pdf"
                            attachmentType = CStr(62)
                        Case Else
                            MessageBox.Show("File type is not supported in Contractor Docs")
                            Return
                    End Select

                    SaveAttachment(fileName, attachmentType)

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If fileDialog IsNot Nothing Then
                fileDialog.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same folder scheme as a shell drop: it copies the local file to the contact's
    ''' server folder and adds a row only if the copy succeeds.
    ''' </summary>
    Private Sub SaveAttachment(ByVal fileName As String, ByVal attachmentType As Integer)

        Dim ddItems2(3) As String

        ddItems2(1) = "Vacancies\Files\" + contactId.Replace("\", "-").Replace("/", "-") + "\"
        ddItems2(2) = IO.Path.GetFileName(fileName)

        Try
            Dim folder As String = ddItems2(1)
            attachedFile = folder + ddItems2(2)
            ' The target path built here equals attachedFile, since both join the folder with the
            ' file name.
            If FileServer.SaveToFileServer(fileName, folder + System.IO.Path.GetFileName(fileName)) Then
                ddItems2(0) = attachedFile
                AddAttachment(ddItems2, attachmentType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub ShowInBrowserToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowInBrowserToolStripMenuItem.Click

        Dim selectedItems = ListView1.SelectedItems
        Dim fileEntry As String

        If selectedItems.Count = 0 Then
            Return
        End If

        Try

            Dim attDr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
            If attDr Is Nothing Then Return
            If attDr.RowState = DataRowState.Deleted Then Return

            Dim attachmentType = CInt(attDr("AttachmentType"))
            ' Only types 60 to 62 can be shown; other attachment types are ignored.
            If attachmentType >= 60 AndAlso attachmentType <= 62 Then
                Try
                    fileEntry = FileServer.ToTempFile(attDr("Ref").ToString)

                    ' A Nothing result means no local copy was produced, so nothing is shown.
                    If fileEntry Is Nothing Then Return

                    ' The temp copy is queued with the data source for deletion before the host
                    ' receives its path.
                    Datasource.AddToDeleteList(fileEntry)
                    ' view the file in Browser
                    RaiseEvent ShowFile(fileEntry)

                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub RemoveSelectedAttachmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSelectedAttachmentToolStripMenuItem.Click

        Try
            Dim selectedItems = ListView1.SelectedItems

            If selectedItems.Count = 0 Then Return

            ' Requires the CanDeleteAttachments setting. Delete only changes the row state, and
            ' ShowAttachments then omits the row because the view keeps current rows only.
            If DirectCast(RSObjectModel.Application.Settings, AlveRa.Settings).CanDeleteAttachments Then
                Dim attDr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
                If attDr Is Nothing Then Return
                If attDr.RowState = DataRowState.Deleted Then Return

                attDr.Delete()
                ShowAttachments()
            Else
                MessageBox.Show("You must be a Manager or Administrator to remove an Attachment")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DownloadSelectedFileToPCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadSelectedFileToPCToolStripMenuItem.Click

        Dim selectedItems = ListView1.SelectedItems
        Dim newFileName As String
        Dim FileEntry As String
        Dim saveFileDialog As SaveFileDialog

        If selectedItems.Count = 0 Then
            Return
        End If

        Dim attDr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
        If attDr Is Nothing Then Return
        If attDr.RowState = DataRowState.Deleted Then Return

        Dim attachmentType = CInt(attDr("AttachmentType"))
        If attachmentType >= 60 AndAlso attachmentType <= 62 Then

            ' An empty Ref has no server file to fetch, so no dialog is shown.
            If String.IsNullOrEmpty(attDr("Ref").ToString) Then Return

            saveFileDialog = New SaveFileDialog()
            ' The dialog's suggested name is the file name and extension of the stored Ref.
            saveFileDialog.FileName = IO.Path.GetFileNameWithoutExtension(attDr("Ref").ToString) + IO.Path.GetExtension(attDr("Ref").ToString)
            saveFileDialog.InitialDirectory = sMyDocs

            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    Cursor.Current = Cursors.WaitCursor

                    newFileName = FileServer.ToTempFile(attDr("Ref").ToString)

                    If newFileName Is Nothing Then
                        MessageBox.Show("File not found on server", "Download File to PC")
                        ' Disposed here because this Return skips the Dispose call below.
                        saveFileDialog.Dispose()
                        Return
                    End If

                    ' Any existing target is deleted first because File.Move fails when the
                    ' destination already exists; the temp copy is then moved, not copied, to the
                    ' chosen path.
                    If IO.File.Exists(saveFileDialog.FileName) Then IO.File.Delete(saveFileDialog.FileName)
                    IO.File.Move(newFileName, saveFileDialog.FileName)

                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    ' Restores the cursor whether the move succeeds or throws.
                    Cursor.Current = Cursors.Default
                End Try
            End If
            saveFileDialog.Dispose()

        End If

    End Sub

End Class
