' A form that lists and manages the attachment rows of one vacancy or company, held in the data
' set of the active document's business component. The constructor subscribes to the component's
' open-vacancy and open-company events. Whichever fires first fixes the record kind (attachType 1
' or 2) and removes the other handler, so each later open only changes itemId and redraws.
' ShowAttachments filters a DataView of the Attachments table by kind and id and rebuilds
' ListView1, tagging each item with its row's key. Drag-and-drop, the menu commands and
' AddAttachment write to the component's tables and then redraw. ListChanged is detached while the
' list is rebuilt or a row is added, so the redraw does not re-enter itself. EndEdit uploads
' queued edited copies before clicks, double-clicks and browser views act on the list.
Option Strict Off
Imports System.Windows.Forms
Imports AutomationObjectModel
Imports Excel = Microsoft.Office.Interop.Excel

Public Class V2Attachment
    Inherits Form

    Dim drRow As DataRowView
    Dim dvAttached As DataView
    ''' <summary>
    ''' Server path of the last uploaded file, built as server folder plus bare file name by the
    ''' drop and add-file handlers.
    ''' </summary>
    Dim sAttachedFile As String
    ''' <summary>
    ''' Month and four-digit year as digits only; for example, month 7 gives "07" followed by the
    ''' year.
    ''' </summary>
    Dim monthFolder As String
    ''' <summary>
    ''' Set by the first open event and never cleared, so the DataView and record kind are fixed
    ''' once per form.
    ''' </summary>
    Dim bAlreadySetup As Boolean = False
    Dim itemId As String
    ''' <summary>
    ''' Record kind written to each new row's Type column and used in the row filter: 1 after a
    ''' vacancy open, 2 after a company open.
    ''' </summary>
    Dim attachType As Integer
    Dim tempFile As String
    Dim newFile As String
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim Excel As Excel.Application
    Dim tempfiles As New ArrayList
    Dim newFiles As New ArrayList
    ''' <summary>
    ''' Set to True by OnExcelSave; nothing in this class resets it.
    ''' </summary>
    Dim sheetSaved As Boolean = False

    Sub New()
        InitializeComponent()
        ' CType throws if the active document's data object is not a BusinessComponent, so the
        ' form cannot be built for other documents.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        dsData = Datasource.GetDataSet

        Dim CurrentThread As System.Threading.Thread = System.Threading.Thread.CurrentThread
        Dim RestoreCulture As Globalization.CultureInfo = CurrentThread.CurrentCulture

        Try
            ' The culture is switched only around the formatting call and restored in Finally,
            ' even if formatting throws, so the thread's culture is left as it was.
            CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            monthFolder = DateTime.Today.ToString("MMyyyy")
        Catch ex As Exception
        Finally
            CurrentThread.CurrentCulture = RestoreCulture
        End Try

        ' Both events are subscribed here; the first one to fire removes the other, so a form
        ' instance serves either vacancies or companies, never both.
        AddHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany

        ' MenuItem7's handler has no Handles clause, so it is wired by hand here.
        AddHandler MenuItem7.Click, AddressOf MenuItem7_Click_1
    End Sub

    Public Event AttachmentSelected(ByVal Type As Integer)
    Public Event ShowFile(ByVal FileRef As String)

    Private Sub OnOpenVacancy(ByVal Id As String)
        If Not bAlreadySetup Then
            ' The view is created only on the first open; later opens reuse it and change only
            ' itemId, which ShowAttachments puts into the filter.
            dvAttached = New DataView(dsData.Tables("Attachments"))
            attachType = 1
            bAlreadySetup = True
            RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        End If
        itemId = Id
        ShowAttachments()
    End Sub

    Private Sub OnOpenCompany(ByVal Id As String)
        If Not bAlreadySetup Then
            ' Company forms disable MenuItem14, whose handler opens job specs for code-8 rows.
            MenuItem14.Enabled = False
            dvAttached = New DataView(dsData.Tables("Attachments"))
            attachType = 2
            bAlreadySetup = True
            RemoveHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        End If
        itemId = Id
        ShowAttachments()
    End Sub

    Sub CloseDown()
        Try
            ' Unhooks the data-source, view and menu handlers and drops the references before
            ' closing; any error is shown, and Close still runs afterwards.
            RemoveHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
            RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
            RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
            RemoveHandler MenuItem15.Click, AddressOf MenuItem15_Click
            Datasource = Nothing
            Excel = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.Close()
    End Sub

    Sub ShowAttachments()
        'insert attachments
        RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
        ' Detaching ListChanged first matters because setting RowFilter and deleting rows below
        ' would otherwise call this method again while it runs.
        ListView1.Items.Clear()
        Try
            ' The placeholders are swapped: {1} is the kind and {0} the id. For example, itemId
            ' V12 with kind 1 gives Type = 1 AND Id = 'V12'.
            dvAttached.RowFilter = String.Format("Type = {1} AND Id = '{0}'", itemId, attachType)
            ' With no match the list stays empty, and the handler is reattached before leaving,
            ' just as the normal path does at the end.
            If dvAttached.Count = 0 Then
                AddHandler dvAttached.ListChanged, AddressOf ListChanged
                Exit Sub
            End If

            Dim drv As DataRowView
            Dim newItem As ListViewItem = Nothing
            For Each drv In dvAttached
                ' Deleted rows are skipped so their column values are not read.
                If drv.Row.RowState <> DataRowState.Deleted Then
                    newItem = Nothing
                    If drv.Item("AttachmentType") IsNot DBNull.Value Then
                        ' Each AttachmentType chooses the caption and the ImageList index; a code
                        ' with no Case, or code 0, gets no list item, so its row can never be
                        ' selected.
                        Select Case drv.Item("AttachmentType")
                            Case 0
                                'bad record??
                            Case 1, 2, 4, 6, 15, 21
                                ' These codes show the stored file name and use the code itself as
                                ' the image index.
                                newItem = ListView1.Items.Add(drv.Item("Filename").ToString, drv.Item("AttachmentType"))
                            Case 5
                                Try
                                    ' The contact image is 7 plus the contact's Descriptor, with 1
                                    ' used when the contact is not found; Descriptor 2 therefore
                                    ' gives image 9. A socket error shows a message, and any other
                                    ' error leaves the row unlisted.
                                    Dim row As DataRow = Datasource.FindContact(CStr(drv("Ref")))
                                    Dim descriptor As Integer
                                    If row Is Nothing Then
                                        descriptor = 1
                                    Else
                                        descriptor = CInt(row("Descriptor"))
                                    End If
                                    newItem = ListView1.Items.Add(CStr(drv.Item("Filename")), descriptor + 7)
                                Catch ex As System.Net.Sockets.SocketException
                                    MessageBox.Show("Data Service not available")
                                Catch
                                End Try
                            Case 3
                                Dim row As DataRow = Nothing
                                If drv.Item("Ref").ToString <> "" Then
                                    ' A diary attachment whose Ref finds no diary row is deleted
                                    ' from the data, not just hidden; an empty Ref shows nothing
                                    ' and keeps the row.
                                    row = RRdata.DiaryData.DiaryTable.Rows.Find(drv("Ref"))
                                    If row IsNot Nothing Then
                                        Dim sCaption As String
                                        ' The caption joins the fixed text with the diary row's
                                        ' ItemDate value.
                                        sCaption = CStr("Diary Entry " + row("ItemDate"))
                                        newItem = ListView1.Items.Add(sCaption, drv.Item("AttachmentType"))
                                    Else
                                        drv.Delete()
                                    End If
                                End If
                            Case 8
                                ' The caption is the file name without folder or extension, so
                                ' C:\x\Spec.doc shows as Spec.
                                newItem = ListView1.Items.Add(System.IO.Path.GetFileNameWithoutExtension(drv.Item("Filename")), 10)
                            Case 9
                                newItem = ListView1.Items.Add("Role", 10)
                            Case 10
                                newItem = ListView1.Items.Add("Person", 10)
                            Case 11
                                newItem = ListView1.Items.Add("Package", 10)
                            Case 12
                                newItem = ListView1.Items.Add("JobSpec", 23)
                            Case 13
                                newItem = ListView1.Items.Add("Map Page", 11)
                            Case 14
                                newItem = ListView1.Items.Add(drv.Item("Filename").ToString, 12)
                            Case 16
                                newItem = ListView1.Items.Add(CStr(drv.Item("Filename")), 16)
                            Case 18, 29
                                newItem = ListView1.Items.Add(drv.Item("Text").ToString, 17)
                            Case 19
                                newItem = ListView1.Items.Add(CStr(drv.Item("Filename")), 18)
                            Case 22
                                newItem = ListView1.Items.Add(CStr(drv.Item("Filename")), 22)
                            Case 23
                                newItem = ListView1.Items.Add(CStr(drv.Item("Filename")), 23)
                            Case 48
                                newItem = ListView1.Items.Add(drv.Item("Filename").ToString, 24)
                            Case 50 'LinkedIn
                                newItem = ListView1.Items.Add(drv.Item("Filename").ToString, 25)
                            Case 51 'Facebook

                                newItem = ListView1.Items.Add("Facebook", 26)
                            Case 52, 53 'Twitter, web link
                                newItem = ListView1.Items.Add(drv.Item("Filename").ToString, 11)
                        End Select
                        If Not newItem Is Nothing Then
                            ' Tag holds the row's first column, the key that the menu, drag and
                            ' double-click handlers pass to Rows.Find.
                            newItem.Tag = drv.Item(0)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error stops the list from filling but does not skip reattaching the handler
            ' below.
            MessageBox.Show(ex.ToString)
        End Try
        AddHandler dvAttached.ListChanged, AddressOf ListChanged
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        ' Clicking the list flushes pending edited copies to the file server.
        EndEdit()
    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        ' Every drag over the list is offered a copy effect, whatever its format.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop

        ' Three payloads are tried in order: dropped files, list selections marked Serializable
        ' together with a folder string, and comma-separated records like the ones
        ' ListView1_ItemDrag builds.
        Dim dataObj As DataObject = CType(e.Data, DataObject)
        Dim ddArgs(4) As String
        Dim lParts() As String
        Dim lPos As Integer
        Dim fileAttachType As Integer

        ' first check if data is Files

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'we have a dragged  file
            lParts = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Only the first dropped file is attached, even when several are dropped.
            ddArgs(0) = lParts(0)
            ddArgs(1) = ""
            ddArgs(2) = lParts(0).Substring(lParts(0).LastIndexOf("\") + 1)
            ddArgs(3) = "" ' use folder for target folder on server


            ' The extension chooses the attachment code after lowercasing, and anything not listed
            ' becomes 14; report.CSV, for example, becomes .csv and gets 14.
            Select Case System.IO.Path.GetExtension(ddArgs(0)).ToLower
                Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
                    fileAttachType = 16
                Case ".doc", ".txt", ".rtf", ".docx"
                    fileAttachType = 2
                Case ".htm"
                    fileAttachType = 12
                Case ".pdf"
                    fileAttachType = 19
                Case ".xls", ".xlsx"
                    fileAttachType = 22
                Case Else
                    fileAttachType = 14
            End Select

            Dim fArgs(3) As String
            ' The server folder is Vacancies\Files\ plus the item id with both slash kinds turned
            ' into dashes, so id A/B\C gives Vacancies\Files\A-B-C\.
            fArgs(1) = "Vacancies\Files\" + itemId.Replace("\", "-").Replace("/", "-") + "\"
            fArgs(2) = lParts(0).Substring(lParts(0).LastIndexOf("\") + 1)
            Try
                Dim localFilename As String = lParts(0)
                Dim serverFolder As String = fArgs(1)
                sAttachedFile = serverFolder + lParts(0).Substring(lParts(0).LastIndexOf("\") + 1)
                ' The row is added only if the upload reports success; Ref is then the server
                ' path, Folder the server folder and Filename the bare name.
                If RRdata.FileServer.SaveToFileServer(lParts(0), serverFolder + System.IO.Path.GetFileName(lParts(0))) Then
                    fArgs(0) = sAttachedFile
                    AddAttachment(fArgs, fileAttachType)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        ElseIf dataObj.GetDataPresent("Serializable", False) Then
            'must be files from our side
            Dim sDir As String = CType(e.Data.GetData("String", False), String)
            ' A folder item (image 0) attaches each file directly inside it, with the folder name
            ' as Folder; any other item attaches one file from sDir. All of them get code 1, and
            ' the first failure stops the rest with one message.
            Dim selectedItems As ListView.SelectedListViewItemCollection = CType(e.Data.GetData("Serializable", False), ListView.SelectedListViewItemCollection)
            Try

                For Each item As ListViewItem In selectedItems

                    If item.ImageIndex = 0 Then
                        Dim fpath As String = item.Text
                        Dim di As New IO.DirectoryInfo(sDir + fpath)
                        di.Refresh()
                        Dim rgFiles() As IO.FileInfo = di.GetFiles()
                        If rgFiles.Length = 0 Then
                            MessageBox.Show("no files in folder")
                        End If
                        For Each fi As IO.FileInfo In rgFiles
                            ddArgs(0) = sDir + fpath + "\" + fi.Name
                            ddArgs(1) = fpath
                            ddArgs(2) = fi.Name
                            AddAttachment(ddArgs, 1)
                        Next
                    Else
                        ddArgs(0) = sDir + item.Text
                        ddArgs(1) = sDir
                        ddArgs(2) = item.Text
                        AddAttachment(ddArgs, 1)
                    End If
                Next
            Catch
                MessageBox.Show("Cannot move files")
            End Try

        ElseIf dataObj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            ' Field 0 chooses the kind and the remaining fields carry ids or Ref, Folder and
            ' Filename in that order, so no field may contain a comma.
            Dim myData() As String = dataObj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Try

                ' Contacts (0), vacancies (1) and companies (9) are first looked up through the
                ' component, and an unknown id ends the drop silently; the other kinds are copied
                ' through as they are.
                Select Case myData(0)
                    Case "0"
                        'contact
                        Dim row As DataRow = Datasource.FindContact(myData(1))
                        If row Is Nothing Then
                            Exit Sub
                        End If
                        ddArgs(0) = myData(1)
                        ddArgs(1) = ""
                        ddArgs(2) = CStr(row("DisplayName"))
                        AddAttachment(ddArgs, 5)
                    Case "1"
                        'vacancy
                        Dim row As DataRow = Datasource.FindVacancy(myData(1))
                        If row Is Nothing Then
                            Exit Sub
                        End If
                        ddArgs(0) = myData(1)
                        ddArgs(1) = ""
                        ddArgs(2) = CStr(row("JobTitle"))
                        AddAttachment(ddArgs, 6)
                    Case "2", "3", "8"
                        'document file 
                        ddArgs(0) = myData(1)
                        ddArgs(1) = myData(2)
                        ddArgs(2) = myData(3)
                        ' Names ending in .pdf, in any letter case, get code 19, and all others
                        ' get 2; CV.PDF, for example, gives 19.
                        If System.IO.Path.GetExtension(ddArgs(2)).ToLower = ".pdf" Then
                            AddAttachment(ddArgs, 19)
                        Else
                            AddAttachment(ddArgs, 2)
                        End If
                    Case "5"
                        'Daily diary
                        Dim dArgs(3) As String
                        ' Only the diary id is stored; ShowAttachments builds the visible caption
                        ' from the diary row later.
                        dArgs(0) = myData(1)
                        dArgs(1) = ""
                        dArgs(2) = "Diary Entry"
                        AddAttachment(dArgs, 3)


                    Case "9"
                        'company
                        Dim row As DataRow = Datasource.FindCompany(myData(1))
                        If row Is Nothing Then
                            Exit Sub
                        End If
                        ddArgs(0) = myData(1)
                        ddArgs(1) = ""
                        ddArgs(2) = CStr(row("CompanyName"))
                        AddAttachment(ddArgs, 15)
                    Case "13"
                        'search
                        ddArgs(0) = myData(1)
                        sAttachedFile = ddArgs(0)
                        ddArgs(1) = myData(2)
                        ddArgs(2) = myData(3)
                        AddAttachment(ddArgs, 16)
                    Case "14"
                        'Protected file
                        ddArgs(0) = myData(1)
                        sAttachedFile = ddArgs(0)
                        ddArgs(1) = myData(2)
                        ddArgs(2) = myData(3)
                        AddAttachment(ddArgs, 19)

                    Case "23"
                        ' Job Specification export
                        ddArgs(0) = myData(1)
                        ddArgs(1) = myData(2)
                        ddArgs(2) = myData(3)
                        AddAttachment(ddArgs, 23)
                End Select

            Catch ex As System.Net.Sockets.SocketException
                ' A socket error reports the missing data service; any other error is swallowed,
                ' and nothing further is added.
                MessageBox.Show(My.Resources.NoDataService)
            Catch
            End Try
        End If

    End Sub

    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        ' begin a drag when an item is dragged in a listview :  started by the MouseDown event
        Dim selectedItems As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        ' Only the first selected item is dragged.
        If selectedItems.Count = 0 Then
            'nothing selected - do nothing
            Exit Sub
        Else
            Dim copyData As String = ""
            Dim dataObj As DataObject

            Try
                ' ShowAttachments lists no item for some view rows, so the row is found by the item's
                ' Tag, its key, and not by its list position.
                Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedItems(0)).Tag)
                ' Builds the record that ListView1_DragDrop reads: a kind code, then Ref, and for
                ' files also Folder and Filename. A code-1 row named a.doc, for example, is sent
                ' as 3,Ref,Folder,a.doc, and a drop of that record re-adds it as code 2.
                Select Case dr("AttachmentType")
                    Case 1, 8
                        'contract document
                        copyData = "3," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")
                    Case 2, 21
                        'accounts file
                        copyData = "2," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")
                    Case 3
                        'Diary entry
                        copyData = "5," + dr("Ref")
                    Case 4
                        'Accounts Statement
                        copyData = "8," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")

                    Case 5 'contact
                        copyData = "0," + dr("Ref")
                    Case 6 ' vacancy
                        copyData = "1," + dr("Ref")
                    Case 13 ' map page
                        copyData = "10," + dr("Ref")
                    Case 14 'Attached file from folder
                        copyData = "3," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")
                    Case 16 'search attachment
                        copyData = "13," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")
                    Case 19 'client place
                        copyData = "14," + dr("Ref") + "," + dr("Folder") + "," + dr("Filename")
                    ' Codes without a Case start no drag at all.
                    Case Else
                        Exit Sub
                End Select
            Catch ex As Exception
                ' After an error copyData stays empty, and a drop of that empty record matches no
                ' kind in ListView1_DragDrop.
                MessageBox.Show(ex.ToString)
            End Try

            dataObj = New DataObject(DataFormats.CommaSeparatedValue, copyData)
            'start drag
            ListView1.DoDragDrop(dataObj, DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' Returns the new row's first column (its key) as a string, or an empty string after any
    ''' error; MenuItem7_Click stores that return value in its note.
    ''' </summary>
    Private Function AddAttachment(ByVal ddItems() As String, ByVal Type As Integer) As String
        RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
        Try
            Cursor.Current = Cursors.WaitCursor
            ' ddItems 0, 1 and 2 become Ref, Folder and Filename, so callers must fill all three;
            ' the kind comes from the attachType field, not from Type.
            Dim newRow As DataRow = Datasource.GetNewAttachment
            newRow("AttachmentType") = Type
            newRow("Type") = attachType
            newRow("Ref") = ddItems(0).ToString
            newRow("Folder") = ddItems(1).ToString
            newRow("Filename") = ddItems(2).ToString
            newRow("Id") = itemId
            newRow("DateAttached") = Date.Today
            If Type = 5 Then
                ' Contact rows also keep the contact's Email in Text, fetched from the data
                ' server, a call that can raise the socket error caught below.
                newRow("Text") = CStr(RRdata.DataServer.GetItem("Contacts", ddItems(0), "Email"))
            End If
            newRow.EndEdit()
            ' ShowAttachments attaches ListChanged again as it ends.
            ShowAttachments()
            Return CType(newRow(0), String)
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is reset on every path, including both errors and the normal return.
            Cursor.Current = Cursors.Default
        End Try
        Return ""
    End Function

    Private Sub ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        ' Any change in the filtered view redraws the list; ShowAttachments detaches this handler
        ' while it runs, so the redraw cannot loop.
        ShowAttachments()

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim selectedItems As ListView.SelectedListViewItemCollection = ListView1.SelectedItems

        If selectedItems.Count = 0 Then
            Exit Sub
        Else
            ' Edited copies are uploaded before anything is opened.
            EndEdit()
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
            ' A row that is missing or deleted is ignored rather than opened.
            If dr Is Nothing OrElse dr.RowState = DataRowState.Deleted Then
                Exit Sub
            End If
            Try
                Dim Ref As String = CStr(dr("Ref"))
                Select Case dr("AttachmentType")
                    Case 3
                        'Diary entry
                        Try
                            Dim row As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(dr("Ref"))
                            If row IsNot Nothing Then
                                ' The diary entry opens as an MDI child of the main form; a diary
                                ' row that is missing, or any error, does nothing.
                                Dim DiaryForm As New DiaryEntry(CStr(row("DiaryItemId")), False)
                                DiaryForm.MdiParent = Form1.FormObj
                                DiaryForm.Show()
                            End If
                        Catch
                        End Try
                    Case 5 'contact
                        Try
                            Cursor.Current = Cursors.WaitCursor
                            Dim contactId As String = CStr(dr("Ref"))
                            ' The contact is looked up in the local table first and then through
                            ' the component; if both miss, reading cRow throws, and the empty
                            ' Catch swallows it.
                            Dim cRow As DataRow = dsData.Tables("Contacts").Rows.Find(contactId)
                            If cRow Is Nothing Then
                                cRow = Datasource.FindContact(contactId)
                            End If
                            RRdata.DisplayForms.ShowForm(GetType(Contact2), cRow("DisplayName"), contactId, cRow("Descriptor"))

                        Catch ex As System.Net.Sockets.SocketException
                            MessageBox.Show("Data Service not available")
                        Catch
                        End Try
                    Case 6 'vacancy
                        Try
                            Cursor.Current = Cursors.WaitCursor
                            Dim vacId As String = CStr(dr("Ref"))
                            ' The vacancy is looked up locally first and then through the
                            ' component, and the vacancy form is given the row's Company value and
                            ' the id.
                            Dim vRow As DataRow = dsData.Tables("Vacancies").Rows.Find(vacId)
                            If vRow Is Nothing Then
                                vRow = Datasource.FindVacancy(vacId)
                            End If
                            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), vRow("Company").ToString, vacId)

                        Catch ex As System.Net.Sockets.SocketException
                            MessageBox.Show(My.Resources.NoDataService)
                        Catch
                        End Try
                    Case 12 'Jobspec in Doc file
                        ' Job specs are not opened here; listeners of AttachmentSelected receive
                        ' 0.
                        RaiseEvent AttachmentSelected(0)
                    Case 15 'company
                        Try
                            Cursor.Current = Cursors.WaitCursor
                            Dim compId As String = dr("Ref").ToString
                            ' The company is looked up locally first and then through the
                            ' component before its form is shown with the company name and id.
                            Dim cRow As DataRow = dsData.Tables("Companies").Rows.Find(compId)
                            If cRow Is Nothing Then
                                cRow = Datasource.FindCompany(compId)
                            End If
                            RRdata.DisplayForms.ShowForm(GetType(Company2), CStr(cRow("CompanyName")), compId)

                        Catch ex As System.Net.Sockets.SocketException
                            MessageBox.Show("Data Service not available")
                        Catch
                        End Try

                    Case 1, 2, 4, 16, 19, 21, 22, 23, 14, 41, 45, 48
                        'document or graphic file
                        Cursor.Current = Cursors.WaitCursor
                        ' File codes are downloaded to a temp file that is queued for deletion
                        ' through the component, and the temp path is raised in ShowFile; a
                        ' Nothing path means no download and no event.
                        Dim filename As String = RRdata.FileServer.ToTempFile(Ref)
                        If filename Is Nothing Then
                            Exit Sub
                        End If
                        Datasource.AddToDeleteList(filename)
                        RaiseEvent ShowFile(filename)

                    Case 29 'Saved Search
                        Cursor.Current = Cursors.WaitCursor
                        ' Opens the search form with this row's key and file name, adds the
                        ' current item, and subscribes OnAttachmentLabel so label changes from the
                        ' results come back to this row's Text.
                        Dim searchForm As SearchGUI = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI)
                        searchForm.SearchResults1.ListResults(CStr(dr(0)), dr("Filename").ToString)
                        searchForm.AddVacancy(itemId)
                        AddHandler searchForm.SearchResults1.AttachmentLabel, AddressOf OnAttachmentLabel


                End Select

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub OnAttachmentLabel(ByVal key As String, ByVal labelText As String)
        Dim row As DataRow
        ' The key is looked up in the data set's Attachments table; an unknown key changes nothing
        ' and does not redraw.
        row = dsData.Tables("Attachments").Rows.Find(key)
        If row IsNot Nothing Then
            row("Text") = labelText
            row.EndEdit()
            ShowAttachments()
        End If

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        'show in browser
        Dim selectedItems As ListView.SelectedListViewItemCollection = ListView1.SelectedItems

        If selectedItems.Count = 0 Then
            Exit Sub
        Else
            EndEdit()
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
            If dr Is Nothing OrElse dr.RowState = DataRowState.Deleted Then
                Exit Sub
            End If
            Try
                Dim Ref As String = dr("Ref").ToString
                Select Case CInt(dr("AttachmentType"))
                    ' Uses the same temp-file path as a double-click, but also covers codes 8 and
                    ' 12.
                    Case 1, 2, 4, 8, 12, 14, 16, 19, 21, 22, 23, 41, 45
                        'document or graphic file
                        Cursor.Current = Cursors.WaitCursor
                        Dim filename As String = RRdata.FileServer.ToTempFile(Ref)
                        If filename Is Nothing Then
                            Exit Sub
                        End If
                        Datasource.AddToDeleteList(filename)
                        RaiseEvent ShowFile(filename)
                    Case 50, 51, 52, 53 'LinkedIn, Facebook, Twitter, web link
                        ' Link codes 50 to 53 pass the stored URL in Ref to ShowFile directly,
                        ' with no download.
                        RaiseEvent ShowFile(dr("Ref").ToString)

                End Select
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'delete attachment
        Dim selectedIndices As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        If selectedIndices.Count = 0 Then
            Exit Sub
        Else
            ' The row is found by the item's Tag, not by list position.
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedIndices(0)).Tag)
            If dr Is Nothing Then
                Exit Sub
            End If
            Try
                Dim appSettings As Settings = CType(RSObjectModel.Application.Settings, Settings)

                ' The CanDeleteAttachments setting gates every deletion; without it only the
                ' manager message is shown.
                If appSettings.CanDeleteAttachments Then
                    ' Removing a diary attachment also deletes every diary row whose DiaryItemId equals
                    ' the attachment's Ref.
                    If CInt(dr.Item("AttachmentType")) = 3 Then
                        'Diary entry - find associated diary row and remove it
                        Dim drows() As DataRow = RRdata.DiaryData.DiaryTable.Select(String.Format("DiaryItemId = '{0}'", dr("Ref").ToString))
                        If drows.Length > 0 Then
                            Dim row As DataRow
                            For Each row In drows
                                row.Delete()
                            Next
                        End If
                    End If

                    ' Rows protected by MenuItem17 (code 48) also need AllowMenuAccess on the
                    ' current user's row, and a user with no row is stopped without a message.
                    If CInt(dr.Item("AttachmentType")) = 48 Then
                        Dim pRow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
                        If pRow Is Nothing Then
                            Exit Sub
                        End If
                        If Not CBool(pRow("AllowMenuAccess")) Then
                            MessageBox.Show("You do not have permission to remove this attachment")
                            Exit Sub
                        End If
                    End If
                    ' The row is deleted, its item removed, and the list rebuilt from the view; a
                    ' row already deleted is left alone.
                    If dr.RowState <> DataRowState.Deleted Then
                        dr.Delete()
                        ListView1.Items(selectedIndices(0)).Remove()
                        ShowAttachments()
                    End If
                Else
                    MessageBox.Show("You must be a Manager to remove an Attachment")
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Add notes to selected item
        Dim selectedIndices As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        If selectedIndices.Count = 0 Then
            Exit Sub
        Else
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedIndices(0)).Tag)
            ' The prompt shows Ref, and the answer, which is an empty string if the dialog is
            ' cancelled, replaces Text.
            Dim txt As String = InputBox("Enter text for " + dr("Ref"), "Attachment Notes")
            dr("Text") = txt
        End If

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'Show notes for selected item
        Dim selectedIndices As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        If selectedIndices.Count = 0 Then
            Exit Sub
        Else
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedIndices(0)).Tag)
            ' Notes are shown as the list's tooltip, not in a dialog.
            ToolTip1.SetToolTip(ListView1, dr("Text").ToString)
        End If
    End Sub

    Sub DeleteAttachments()
    End Sub

    Private Sub V2Attachment_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Only ListChanged is detached here; e.Cancel ends as False, so the close always goes
        ' ahead, and a failure to detach is ignored.
        e.Cancel = True
        Try
            RemoveHandler dvAttached.ListChanged, AddressOf ListChanged
        Catch
        End Try
        e.Cancel = False

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        'add other file
        Dim attachType As Integer = 1
        Try
            OpenFileDialog1.InitialDirectory = RRdata.sMyDocs
            OpenFileDialog1.Filter = "Office files |*.doc;*.rtf;*.docx;*.xls;*.xlsx|All Files|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select a file to Attach"
            OpenFileDialog1.Multiselect = False
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim sFilename As String = OpenFileDialog1.FileName
                Dim sName As String
                ' A name without an extension keeps code 1; unlisted extensions are refused here,
                ' whereas a drop gives them 14.
                If System.IO.Path.HasExtension(sFilename) Then
                    sName = System.IO.Path.GetExtension(sFilename).ToLower
                    Select Case sName
                        Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
                            attachType = 16
                        Case ".doc", ".txt", ".rtf", ".docx"
                            attachType = 2
                        Case ".htm"
                            attachType = 12
                        Case ".pdf"
                            attachType = 19
                        Case ".xls", ".xlsx"
                            attachType = 22
                        Case Else
                            MessageBox.Show("File type not supported")
                            Exit Sub
                    End Select
                End If
                Dim fArgs(3) As String
                ' Same server folder rule as a drop: Vacancies\Files\ plus the id with slashes
                ' turned into dashes.
                fArgs(1) = "Vacancies\Files\" + itemId.Replace("\", "-").Replace("/", "-") + "\"
                fArgs(2) = System.IO.Path.GetFileName(sFilename)
                Dim localFilename As String = sFilename
                Dim serverFolder As String = fArgs(1)
                sAttachedFile = serverFolder + fArgs(2)
                If RRdata.FileServer.SaveToFileServer(sFilename, serverFolder + System.IO.Path.GetFileName(sFilename)) Then
                    fArgs(0) = sAttachedFile
                    AddAttachment(fArgs, attachType)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The dialog is disposed after each use, whether or not a file was chosen.
            OpenFileDialog1.Dispose()
        End Try
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        'Properties of selected attachment
        Dim selectedIndices As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        If selectedIndices.Count = 0 Then
            Exit Sub
        Else
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedIndices(0)).Tag)
            ' The properties appear as the list's tooltip; vacancy rows and codes with no Case set
            ' nothing.
            Select Case dr("AttachmentType")
                Case 1, 2, 4, 12, 21, 19, 22
                    'contract document, accounts file
                    ToolTip1.SetToolTip(ListView1, " File name: " + dr("Ref"))
                Case 3 'diary entry
                    ToolTip1.SetToolTip(ListView1, " Diary Entry: " + dr("Ref"))
                Case 5 'contact
                    Try
                        Dim cRow As DataRow
                        ' A contact's tooltip is its Type and DisplayName; only socket errors are
                        ' caught, and other errors reach the caller.
                        cRow = Datasource.FindContact(dr("Ref"))
                        If cRow IsNot Nothing Then ToolTip1.SetToolTip(ListView1, cRow("Type") + " " + cRow("DisplayName"))
                    Catch ex As System.Net.Sockets.SocketException
                        MessageBox.Show(My.Resources.NoDataService)
                    End Try

                Case 6 'vacancy

            End Select
        End If

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'attach saved search results
        Try
            Dim iData As IDataObject = Clipboard.GetDataObject()
            If iData.GetDataPresent(DataFormats.Text) Then
                ' The saved search is stored as a new Notes row with a fresh string key in column
                ' 0 and 1 in column 2.
                Dim newRow As DataRow = CType(RSObjectModel.Application.CustomTables.Tables.Item("Notes"), DataTable).NewRow
                newRow(0) = RSObjectModel.Application.Factory.GetStringKey()
                newRow(2) = 1

                ' Clipboard text must split on backslashes as SS\fileId\text; SS\42\abc, for
                ' example, gives file id 42 and Text abc. Any other start does nothing.
                Dim startEntry() As String = CStr(iData.GetData(DataFormats.Text)).Split("\")
                If startEntry(0) <> "SS" Then Exit Sub

                newRow("Text") = startEntry(2)

                Dim dArgs(3) As String

                Dim searchTitle As String = InputBox("Enter name to identify search details", "Attach Search")

                ' An empty title, or a cancelled prompt, ends the command without adding anything.
                If searchTitle = "" Then Exit Sub
                dArgs(0) = newRow(0) 'search Id
                dArgs(1) = startEntry(1) 'search file Id if we stored it, else ""
                dArgs(2) = searchTitle
                ' The attachment's key is stored in the note's ContactId, linking the two rows;
                ' the note is added and the diary tables are updated only after that. Any error is
                ' silently discarded.
                newRow("ContactId") = AddAttachment(dArgs, 18)
                'save the dialog results memotext 
                newRow.EndEdit()
                RSObjectModel.Application.CustomTables.Tables.Item("Notes").Rows.Add(newRow)
                RRdata.DiaryData.UpdateTables(False)

            End If
        Catch

        End Try

    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        'show jobspec
        Dim selectedIndices As ListView.SelectedIndexCollection = ListView1.SelectedIndices

        If selectedIndices.Count = 0 Then
            Exit Sub
        Else

            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(ListView1.Items(selectedIndices(0)).Tag)
            ' Only code-8 rows open a job spec, passing the row's key.
            If dr("AttachmentType") = 8 Then
                Datasource.ShowJobSpec(CStr(dr(0)))
            End If
        End If
    End Sub

    Private Sub OnExcelSave(ByVal Wb As Excel.Workbook, ByVal UISave As Boolean, ByRef Cancel As Boolean)
        ' Only records that a workbook save happened; it does not read or change the workbook.
        sheetSaved = True
    End Sub

    ''' <summary>
    ''' Uploads edited temp copies back to the file server. tempfiles and newFiles are parallel
    ''' lists: tempfiles(i) is saved over newFiles(i), so both must always be added to together. A
    ''' temp file the server took is queued for deletion; one it did not take is kept for the next
    ''' EndEdit, and the user is told.
    ''' </summary>
    Sub EndEdit()
        Try
            Dim failedTemp As New ArrayList
            Dim failedNew As New ArrayList
            If tempfiles.Count > 0 Then
                For i As Integer = 0 To tempfiles.Count - 1
                    ' Index i is read from both lists, so the lists must hold the same count; an
                    ' error here jumps to the catch before the lists are cleared.
                    If RRdata.FileServer.SaveToFileServer(CStr(tempfiles(i)), CStr(newFiles(i))) Then
                        Datasource.AddToDeleteList(CStr(tempfiles(i)))
                    Else
                        failedTemp.Add(tempfiles(i))
                        failedNew.Add(newFiles(i))
                    End If
                Next
            End If
            tempfiles.Clear()
            newFiles.Clear()
            tempfiles.AddRange(failedTemp)
            newFiles.AddRange(failedNew)
            If failedTemp.Count > 0 Then MessageBox.Show("One or more edited documents could not be saved to the server")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        'Download attachment
        Dim selectedItems As ListView.SelectedListViewItemCollection = ListView1.SelectedItems

        If selectedItems.Count = 0 Then
            Exit Sub
        Else
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
            If dr Is Nothing OrElse dr.RowState = DataRowState.Deleted Then
                Exit Sub
            End If
            Select Case CInt(dr.Item("AttachmentType"))
                ' Only file codes with a non-empty Ref offer a download; other codes do nothing.
                Case 2, 4, 8, 12, 16, 19, 21, 22, 40, 45
                    'document file 

                    If Not String.IsNullOrEmpty(dr("Ref").ToString) Then
                        Dim sfd As New SaveFileDialog()
                        sfd.FileName = dr("FileName").ToString
                        sfd.InitialDirectory = RRdata.sMyDocs

                        If (sfd.ShowDialog() = DialogResult.OK) Then
                            Try
                                Cursor.Current = Cursors.WaitCursor

                                ' The file is fetched to a temp path and then moved to the chosen
                                ' name, so no temp copy remains; File.Move throws if the target
                                ' already exists, and the message box reports it.
                                Dim filename As String = RRdata.FileServer.ToTempFile(dr("Ref").ToString)
                                If filename Is Nothing Then
                                    MessageBox.Show("File not found on server", "Download File to PC")
                                    sfd.Dispose()
                                    Exit Sub
                                End If

                                System.IO.File.Move(filename, sfd.FileName)

                            Catch ex As Exception
                                MessageBox.Show(ex.ToString)
                            Finally
                                Cursor.Current = Cursors.Default
                            End Try
                        End If
                        sfd.Dispose()
                    End If
            End Select
        End If
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        'protect file
        Dim appSettings As Settings = CType(RSObjectModel.Application.Settings, Settings)
        ' The manager check runs before the selection is read.
        If Not appSettings.IsManager Then
            MessageBox.Show("You must have Manager permissions to protect a file")
            Exit Sub
        End If

        Dim selectedItems As ListView.SelectedListViewItemCollection = ListView1.SelectedItems

        If selectedItems.Count = 0 Then
            Exit Sub
        Else
            Dim dr As DataRow = Datasource.AttachmentsTable.Rows.Find(selectedItems(0).Tag)
            If dr Is Nothing OrElse dr.RowState = DataRowState.Deleted Then
                Exit Sub
            End If
            Select Case CInt(dr.Item("AttachmentType"))
                ' Only codes 2, 14, 16, 19 and 22 can be protected.
                Case 2, 14, 16, 19, 22
                    'accounts file, diary file, attched file, graphics
                Case Else
                    MessageBox.Show("This attachment cannot be protected")
                    Exit Sub

            End Select
            ' The code is overwritten with 48, so ShowAttachments shows the row with image 24, and
            ' removing it then needs AllowMenuAccess.
            dr("AttachmentType") = 48
            dr.EndEdit()
            ShowAttachments()
        End If

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        'attach URL
        Dim ddArgs(4) As String
        Dim url As AttachURL = Nothing

        Try

            url = New AttachURL
            ' A cancelled dialog exits inside Try, so Finally still disposes it.
            If url.ShowDialog = DialogResult.Cancel Then Exit Sub

            ddArgs(0) = url.URL
            ddArgs(1) = ""
            Dim label As String = url.LinkLabel
            Dim aType As Integer = 53
            ' The URL text chooses the code by substring, checked in the order facebook, linkedin,
            ' twitter. A URL containing linkedin with no label, for example, gives code 50
            ' labelled LinkedIn; any other URL gets 53.
            If ddArgs(0).ToLower.Contains("facebook") Then
                aType = 51
                If String.IsNullOrEmpty(label) Then
                    label = "Facebook"
                End If
            ElseIf ddArgs(0).ToLower.Contains("linkedin") Then
                aType = 50
                If String.IsNullOrEmpty(label) Then
                    label = "LinkedIn"
                End If
            ElseIf ddArgs(0).ToLower.Contains("twitter") Then
                aType = 52
                If String.IsNullOrEmpty(label) Then
                    label = "Twitter"
                End If
            End If

            ' An empty label falls back to Web Link, which can only apply to code 53 because the
            ' other branches already set a label.
            If String.IsNullOrEmpty(label) Then
                label = "Web Link"
            End If
            ddArgs(2) = label
            AddAttachment(ddArgs, aType)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' url is Nothing only if AttachURL's constructor threw; otherwise it is disposed on
            ' every path.
            url.Dispose()
        End Try

    End Sub
End Class
