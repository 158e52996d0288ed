' Shows and manages the attachment rows of one record in a grid: uploaded files, images, links,
' other records and diary entries, all keyed by the record's Id. Rows come from the shared data
' set's Attachments table through dvAttached and BindingSource1. ShowAttachments filters them by
' contactId, fills default labels and rebinds, and each add, delete or retype ends by calling it
' again. Files are uploaded to the file server before their row is added. Rows can be added from
' the toolbar or by dropping shell files, ListView items or comma-separated records, and can be
' dragged out in the same comma-separated form. OnOpenContact or OnShowItem must run first,
' because that creates the view and sets contactId.
Imports System.IO
Imports System.Net.Sockets
Public Class C3Attachment
  ''' <summary>
  ''' Raised with a local temp path for stored files, or with the Ref text itself for link types;
  ''' the listener decides how to open it.
  ''' </summary>
  Public Event ShowFile(ByVal FileRef As String)
  ''' <summary>
  ''' Contact row for the opened Id. It is Nothing when the pane was set up through OnShowItem or
  ''' the Id was not in ContactsTable, and then AddCVDate and the web-link drag do nothing.
  ''' </summary>
  Private drRow As DataRow
  ''' <summary>
  ''' View over the Attachments table, created once by the first OnOpenContact or OnShowItem; its
  ''' RowFilter selects the current Id.
  ''' </summary>
  Private dvAttached As DataView
  ''' <summary>
  ''' Path of the last file attached: the server path for uploads, or the source path for list and
  ''' comma-separated drops.
  ''' </summary>
  Private sAttachedFile As String
  Private dsData As DataSet
  ''' <summary>
  ''' Id of the record whose attachments are shown. It is used in the view filter and written to
  ''' each new row's Id column, and with slashes turned into hyphens it names the server folder.
  ''' </summary>
  Private contactId As String
  Dim Datasource As BusinessComponent
  Private WinWord As Microsoft.Office.Interop.Word.Application
  Private wordDoc As Microsoft.Office.Interop.Word.Document
  Private bAlreadySetup As Boolean = False
  ''' <summary>
  ''' Single pending pair that Doc_CloseSave queues into the lists below.
  ''' </summary>
  Private tempFile, newFile As String
  ''' <summary>
  ''' tempfiles and newFiles are parallel lists: entry n of tempfiles is uploaded by EndEdit to the
  ''' server path at entry n of newFiles, so both must always grow and shrink together.
  ''' </summary>
  Private tempfiles As New ArrayList
  Private newFiles As New ArrayList
  Private monthFolder As String
  ''' <summary>
  ''' Folder the file dialog opens in; BrowseFiles moves it to the folder of the files last chosen.
  ''' </summary>
  Private currentDirectory As String = RRdata.sMyDocs
  ''' <summary>
  ''' Set by the first setup call only: False when a contact was opened first, True when an item was
  ''' shown first.
  ''' </summary>
  Private isPlacements As Boolean = False
  ''' <summary>
  ''' Contact display name, handed on to the CV Composer.
  ''' </summary>
  Private DisplayName As String
  ''' <summary>
  ''' GetHicon creates an icon handle that an Icon made by FromHandle does not own, so RowPostPaint
  ''' frees it with this call on Windows.
  ''' </summary>
  Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

  ''' <summary>
  ''' Binds to the business component of the active document, registers this pane for close and edit
  ''' notifications, and subscribes to contacts being opened and items being shown.
  ''' </summary>
  Public Sub New()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
    'Add any initialization after the InitializeComponent() call.
    Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
    Datasource.RegisterForClose(Me)
    Datasource.EditStart(Me)
    dsData = Datasource.GetDataSet

    AddHandler Datasource.OnOpenContact, AddressOf Me.OnOpenContact
    AddHandler Datasource.OnShowItem, AddressOf Me.OnShowItem
    ' monthFolder is formatted as two-digit month then four-digit year under a fixed culture, so
    ' its digits do not depend on the user's calendar; the Finally restores the thread culture
    ' even if formatting fails.
    Dim currentCulture = Threading.Thread.CurrentThread
    Dim saveCulture = currentCulture.CurrentCulture
    Try
      currentCulture.CurrentCulture = New Globalization.CultureInfo("en-US")
      monthFolder = DateTime.Today.ToString("MMyyyy")

    Catch ex As Exception

    Finally
      currentCulture.CurrentCulture = saveCulture
    End Try
    AddHandler ToolStripMenuItem9.Click, AddressOf ToolStripMenuItem9_Click
    AddHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
  End Sub

  ''' <summary>
  ''' Same setup as the parameterless constructor, but for a given component; bedo must be a
  ''' BusinessComponent or the cast throws. Randomize seeds the VB random generator.
  ''' </summary>
  Public Sub New(ByRef bedo As Object)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    Randomize()
    Datasource = CType(bedo, BusinessComponent)
    dsData = Datasource.GetDataSet()
    Datasource.RegisterForClose(Me)
    Datasource.EditStart(Me)

    AddHandler Datasource.OnOpenContact, AddressOf Me.OnOpenContact
    AddHandler Datasource.OnShowItem, AddressOf Me.OnShowItem
    Dim currentCulture = Threading.Thread.CurrentThread
    Dim saveCulture = currentCulture.CurrentCulture
    Try
      currentCulture.CurrentCulture = New Globalization.CultureInfo("en-US")
      monthFolder = DateTime.Today.ToString("MMyyyy")

    Catch ex As Exception

    Finally
      currentCulture.CurrentCulture = saveCulture
    End Try
    AddHandler ToolStripMenuItem9.Click, AddressOf ToolStripMenuItem9_Click
    AddHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
  End Sub

  ''' <summary>
  ''' Reads the drag threshold used by DataGridView1_MouseDown, styles the grid and fills the preset
  ''' description list.
  ''' </summary>
  Private Sub C3Attachment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    dragsize = SystemInformation.DragSize
    Datasource.EditStart(Me)
    SetDataGrid()
    Dim dv As New DataView(RRdata.dtSettings)
    ' Presets are the StrValue1 values of settings rows with Id 263, in alphabetical order.
    dv.RowFilter = "Id=263"
    dv.Sort = "StrValue1 ASC"
    For Each drv As DataRowView In dv
      ToolStripComboBox1.Items.Add(drv("StrValue1").ToString)
    Next
    dv.Dispose()
    ' With no presets the combo is hidden and never hooked, so ToolStripButton3 falls back to
    ' free-text entry. Otherwise the last item is a sentinel that
    ' ToolStripComboBox1_SelectedIndexChanged recognises by its first ten characters.
    If ToolStripComboBox1.Items.Count = 0 Then
      ToolStripComboBox1.Visible = False
    Else
      ToolStripComboBox1.Items.Add("Enter Description...")
      AddHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged
    End If

  End Sub

  ''' <summary>
  ''' Makes the grid a read-only, single-row selection list that accepts drops; with MultiSelect
  ''' False, the SelectedRows(0) used by the action handlers is the only selected row.
  ''' </summary>
  Private Sub SetDataGrid()
    With DataGridView1
      .AllowUserToAddRows = False
      .ReadOnly = True
      .AllowDrop = True
      .BorderStyle = BorderStyle.None
      .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
      .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
      .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
      .SelectionMode = DataGridViewSelectionMode.FullRowSelect
      .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
      .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
      .BackgroundColor = Color.White
      .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
      .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
      .RowsDefaultCellStyle.BackColor = Color.FromArgb(239, 239, 239)
      .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
      .GridColor = Color.Gainsboro
      .ReadOnly = True
      .MultiSelect = False
    End With
  End Sub

  Public Sub OnOpenContact(ByVal Id As String)
    Try
      ' The first call of either handler creates the view and fixes the mode; bAlreadySetup stops
      ' later calls from replacing the view or the mode.
      If Not bAlreadySetup Then
        dvAttached = New DataView(dsData.Tables("Attachments"))
        isPlacements = False
        bAlreadySetup = True
      End If
      contactId = Id
      drRow = Datasource.ContactsTable.Rows.Find(Id)
      ' For an Id missing from ContactsTable, contactId has already changed but the grid and the
      ' refresh hook are left as they were.
      If drRow Is Nothing Then Exit Sub
      DisplayName = drRow("DisplayName").ToString
      ShowAttachments()

      ' Removing before adding keeps exactly one OnContactRefreshed subscription however often
      ' contacts are opened; EndEdit removes it again.
      RemoveHandler Datasource.OnContactRefreshed, AddressOf OnShowItem
      AddHandler Datasource.OnContactRefreshed, AddressOf OnShowItem
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  ''' <summary>
  ''' Item mode: shows attachments for any Id without looking up a contact row. drRow is cleared on
  ''' first setup, so CV dates and web-link drags are skipped.
  ''' </summary>
  Private Sub OnShowItem(ByVal Id As String)
    Try
      If Not bAlreadySetup Then
        dvAttached = New DataView(dsData.Tables("Attachments"))
        drRow = Nothing
        isPlacements = True
        bAlreadySetup = True
      End If
      contactId = Id
      ShowAttachments()
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Public Sub ShowAttachments()
    Try
      ' CurrentRows hides rows that are deleted but not yet saved, so a deleted attachment
      ' vanishes at once.
      dvAttached.RowStateFilter = DataViewRowState.CurrentRows
      dvAttached.RowFilter = String.Format("Id = '{0}'", contactId)

      Dim row As DataRowView

      ' Rows are normalised before binding. Null Folder, Filename and Text become empty, and a
      ' null DateAttached becomes now, which the DateAttached sort below relies on. Folder then
      ' gets a label from AttachmentType unless it already starts with that label's prefix, so
      ' labels set earlier or by hand survive.
      For Each row In BindingSource1
        If row.Row.IsNull("Folder") Then row("Folder") = String.Empty
        If row.Row.IsNull("Filename") Then row("Filename") = String.Empty
        If row.Row.IsNull("Text") Then row("Text") = String.Empty
        If row.Row.IsNull("DateAttached") Then row("DateAttached") = DateTime.Now
        ' Example: a row with AttachmentType 7, an empty Folder and Filename report.docx falls to
        ' Case Else and gets "File type: .docx"; on the next call its Folder starts with "File ty"
        ' and is kept.
        Select Case CInt(row("AttachmentType"))
          Case 1, 6, 15, 22
            If Not row("Folder").ToString.StartsWith("File") Then row("Folder") = "File"
          Case 21
            If Not row("Folder").ToString.StartsWith("Pub") Then row("Folder") = "Public CV"
          Case 4
            ' Types 4 and 63 also overwrite Text, but only when their label is first set.
            If Not row("Folder").ToString.StartsWith("RTF") Then
              row("Folder") = "RTF File"
              row("Text") = "Used internally by RS"
            End If
          Case 40
            If Not row("Folder").ToString.StartsWith("Pub") Then row("Folder") = "Public PDF File"
          Case 63
            If Not row("Folder").ToString.StartsWith("PDF") Then
              row("Folder") = "PDF File"
              row("Text") = "Used internally by RS"
            End If
          Case 2
            If Not row("Folder").ToString.StartsWith("CV") Then row("Folder") = "CV"
          ' Type 5 rows point at another contact through Ref, and their label is recomputed on
          ' every call from its Descriptor: 1 gives Client, anything else Candidate. The local
          ' Contacts table is tried first and the data server otherwise; a socket failure shows a
          ' message for each such row and leaves Folder unchanged.
          Case 5
            Try
              Dim dataRow As DataRow = dsData.Tables("Contacts").Rows.Find(row("Ref").ToString)
              Dim iType As Integer
              If dataRow Is Nothing Then
                iType = RRdata.DataServer.GetItem("Contacts", row("Ref").ToString, "Descriptor")
              Else
                iType = CInt(dataRow("Descriptor"))
              End If
              Dim sfolder As String = "Candidate"
              If iType = 1 Then sfolder = "Client"
              row("Folder") = sfolder
            Catch ex As SocketException
              MessageBox.Show("Data Service not available")
            End Try
          Case 12
            If Not row("Folder").ToString.StartsWith("Map") Then row("Folder") = "Map Ref"
          Case 14
            If Not row("Folder").ToString.StartsWith("Wind") Then row("Folder") = "Windows File"
          Case 16
            If Not row("Folder").ToString.StartsWith("Pic") Then row("Folder") = "Picture"
          Case 18
            If Not row("Folder").ToString.StartsWith("Searc") Then row("Folder") = "Search String"
          Case 19 'PDF File
            If Not row("Folder").ToString.StartsWith("PDF F") Then row("Folder") = "PDF File"
          Case 23
            If Not row("Folder").ToString.StartsWith("Doc") Then row("Folder") = "Document"
          Case 43
            If Not row("Folder").ToString.StartsWith("Web") Then row("Folder") = "Web Link"
          Case 45
            If Not row("Folder").ToString.StartsWith("Phot") Then row("Folder") = "Photo Image"
          Case 48
            If Not row("Folder").ToString.StartsWith("Prot") Then row("Folder") = "Protected File"
          Case 49
            If Not row("Folder").ToString.StartsWith("Contra") Then row("Folder") = "Contract File"
          Case 50
            If Not row("Folder").ToString.StartsWith("Link") Then row("Folder") = "LinkedIn URL"
          Case 51
            If Not row("Folder").ToString.StartsWith("Face") Then row("Folder") = "Facebook URL"
          Case 52
            If Not row("Folder").ToString.StartsWith("Twi") Then row("Folder") = "Twitter URL"
          Case 53
            If Not row("Folder").ToString.StartsWith("URL") Then row("Folder") = "URL"
          Case 54, 55
            If Not row("Folder").ToString.StartsWith("Exper") Then row("Folder") = "Experience Summary"
          Case Else
            If Not row("Folder").ToString.StartsWith("File ty") Then row("Folder") = "File type: " & Path.GetExtension(row("Filename"))
        End Select
      Next
      ' Binding happens after the loop, so the labels set above are already in the view when the
      ' grid builds its columns.
      BindingSource1.DataSource = dvAttached
      ' Mono's grid makes all its columns again when its window is made, so the window is made
      ' first (it then paints before Load, so the designer leaves out its new row).
      Dim gridWindow As IntPtr = DataGridView1.Handle
      DataGridView1.DataSource = BindingSource1
      With DataGridView1
        ' Key and code columns are hidden; each of these names must exist in the Attachments
        ' table, or the lookup throws and the catch shows the error.
        .Columns("AttachmentId").Visible = False
        .Columns("Id").Visible = False
        .Columns("Type").Visible = False
        .Columns("AttachmentType").Visible = False
        .Columns("Ref").Visible = False
        .Columns("Folder").HeaderText = "File Type"
        .Columns("Text").HeaderText = "Description"
        .Columns("DateAttached").HeaderText = "Date Added"
        ' Mono's grid fills its width again only on a layout, not when columns are hidden.
        .PerformLayout()
      End With
      BindingSource1.Sort = "DateAttached ASC"
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub DataGridView1_DragEnter(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DragEventArgs) _
      Handles DataGridView1.DragEnter
    ' Any drag is accepted on entry; DragDrop decides what the data means and ignores formats it
    ' does not handle.
    e.Effect = DragDropEffects.All
  End Sub

  ''' <summary>
  ''' Handles three drop formats in order: shell files, ListView selections and comma-separated
  ''' records. Only the first format found is used.
  ''' </summary>
  Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
    Dim droppedItemData As DataObject = e.Data
    Dim ddItems(4) As String
    Try
      sAttachedFile = ""
      ' Only the first dropped path is used. It is typed by extension, uploaded the same way as in
      ' SaveAttachment and attached with the server path as Ref; Exit Sub stops the other formats
      ' from being tried.
      If e.Data.GetDataPresent(DataFormats.FileDrop) Then
        Dim drop As String() = e.Data.GetData(DataFormats.FileDrop)
        ddItems(0) = drop(0)
        ddItems(1) = ""
        ddItems(2) = drop(0).Substring(drop(0).LastIndexOf("\") + 1)
        ddItems(3) = ""
        Dim ext As String = Path.GetExtension(ddItems(0)).ToLower
        Dim attachmentType As Integer
        ' Example: D:\scans\photo.PNG lowers to .png and becomes type 16; an extension not listed
        ' becomes 14.
        Select Case ext
          Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
            attachmentType = 16
          Case ".doc", ".txt", ".rtf", ".docx"
            attachmentType = 2
          Case ".htm"
            attachmentType = 12
          Case ".pdf"
            attachmentType = 19
          Case ".xls", ".xlsx"
            attachmentType = 22
          Case Else
            attachmentType = 14
        End Select
        Dim pathPart(3) As String
        pathPart(1) = "Vacancies\Files\" & contactId.Replace("\", "-").Replace("/", "-") & "\"
        pathPart(2) = drop(0).Substring(drop(0).LastIndexOf("\") + 1)
        Try
          Dim serverFolder As String = pathPart(1)
          sAttachedFile = serverFolder & drop(0).Substring(drop(0).LastIndexOf("\") + 1)
          Cursor.Current = Cursors.WaitCursor
          ' The row is added only when the upload reports success, so a failed upload leaves no
          ' row pointing at a missing server file.
          If RRdata.FileServer.SaveToFileServer(drop(0), serverFolder & Path.GetFileName(drop(0))) Then
            pathPart(0) = sAttachedFile
            AddAttachment(pathPart, attachmentType)
          End If

        Catch ex As Exception
          MessageBox.Show(ex.ToString)
        Finally
          Cursor.Current = Cursors.Default
        End Try
        Exit Sub
      End If
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

    ' ListView items: the String format carries the folder they are listed from. Each entry is
    ' attached as type 1 with its full local path as Ref, without uploading.
    If droppedItemData.GetDataPresent("Serializable", False) Then
      Dim targetPath As String = e.Data.GetData("String", False)

      Dim items As ListView.SelectedListViewItemCollection = e.Data.GetData("Serializable", False)
      Try
        For Each lvi As ListViewItem In items
          If lvi.ImageIndex = 0 Then  ' a folder is selected
            Dim folder As String = lvi.Text
            Dim di As New DirectoryInfo(targetPath & folder)
            di.Refresh()
            Dim fia As System.IO.FileInfo() = di.GetFiles()
            ' An empty folder shows a message and adds nothing; each file in a non-empty folder
            ' gets its own AddAttachment call, and so its own possible description prompt.
            If fia.Length = 0 Then MessageBox.Show("no files in folder")
            Dim fi As FileInfo
            For Each fi In fia
              ddItems(0) = targetPath & folder & "\" & fi.Name
              ddItems(1) = folder
              ddItems(2) = fi.Name
              AddAttachment(ddItems, 1)
            Next

          Else ' a file is selected
            ddItems(0) = targetPath & lvi.Text
            sAttachedFile = ddItems(0)
            ddItems(1) = targetPath
            ddItems(2) = lvi.Text
            AddAttachment(ddItems, 1)

          End If
        Next
      Catch
        MessageBox.Show("Cannot move files")
      End Try

    ElseIf droppedItemData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
      ' Records have the form code,Ref[,Folder,Filename], which DataGridView1_MouseMove also
      ' produces. The code in the first field picks the attachment type, and Split breaks on every
      ' comma, so a field that holds a comma shifts the later fields.
      Dim sArray() As String = droppedItemData.GetData(DataFormats.CommaSeparatedValue, False).split(",")
      Try
        Select Case sArray(0)
          Case "0" ' Candidate or Client
            ' Contacts, vacancies and companies are attached only if found, with their Id as Ref
            ' and their name or title as Filename. ShowAttachments later labels contacts Client or
            ' Candidate and labels the other two File.
            Dim foundRow As DataRow = Datasource.FindContact(sArray(1))
            If foundRow Is Nothing Then Exit Sub
            ddItems(0) = sArray(1)
            ddItems(1) = ""
            ddItems(2) = foundRow("DisplayName").ToString
            AddAttachment(ddItems, 5)
          Case "1" ' Vacancy
            Dim foundRow As DataRow = Datasource.FindVacancy(sArray(1).ToString)
            If foundRow Is Nothing Then Exit Sub
            ddItems(0) = sArray(1)
            ddItems(1) = ""
            ddItems(2) = foundRow("JobTitle")
            AddAttachment(ddItems, 6)
          ' The code itself becomes the AttachmentType, except that a Filename ending in .pdf
          ' forces 19 and code 3 (a plain file) gives 1.
          Case "8", "2", "3", "4", "14", "23" ' File
            ' Example: 14,Ref,Folder,cv.PDF ends in .pdf once lowered and is added as 19;
            ' 23,Ref,Folder,notes.docx is added as 23.
            ddItems(0) = sArray(1)
            sAttachedFile = ddItems(0)
            ddItems(1) = sArray(2)
            ddItems(2) = sArray(3)
            If sArray(3).ToLower.EndsWith(".pdf") Then
              AddAttachment(ddItems, 19)
            ElseIf sArray(0) = "3" Then
              AddAttachment(ddItems, 1)
            Else
              AddAttachment(ddItems, sArray(0))
            End If

          Case "5" ' Diary Entry
            Dim ddAttachmentItems(3) As String
            ' The diary item id becomes the Ref of a type 3 row; deleting that attachment in
            ' ToolStripButton1_Click also deletes the diary rows with this DiaryItemId.
            ddAttachmentItems(0) = sArray(1)
            ddAttachmentItems(1) = ""
            ddAttachmentItems(2) = "Diary Entry"
            AddAttachment(ddAttachmentItems, 3)
          ' Code 12 is accepted and adds nothing.
          Case "12"
          Case "13" 'Image File
            ddItems(0) = sArray(1)
            sAttachedFile = ddItems(0)
            ddItems(1) = sArray(2)
            ddItems(2) = sArray(3)
            AddAttachment(ddItems, 16)
          Case "9" ' Company
            Dim foundRow As DataRow = Datasource.FindCompany(sArray(1).ToString)
            If foundRow Is Nothing Then Exit Sub
            ddItems(0) = sArray(1)
            ddItems(1) = ""
            ddItems(2) = foundRow("CompanyName")
            AddAttachment(ddItems, 15)

        End Select
      Catch ex As SocketException
        ' Raised by the lookups when the data service cannot be reached.
        MessageBox.Show("Data Service not available")
      Catch ex As Exception
        MessageBox.Show(ex.ToString)
      End Try
    End If

  End Sub

  ''' <summary>
  ''' Draws a 14 by 14 type icon in each row header after the row is painted. Contact rows look up
  ''' Descriptor the same way ShowAttachments does, and use the non-client image when the server is
  ''' unreachable.
  ''' </summary>
  Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
    If e.RowIndex < 0 Then Exit Sub
    Dim bMapImage As Bitmap = Nothing
    Dim iCon As Icon = Nothing
    ' Example: RowHeadersWidth 41 and RowBounds.X 0 give 0 + 20.5 - 15 = 5.5, which CInt rounds to
    ' the even 6. A 22-pixel row at Y 44 gives iconY 46.
    Dim iconX As Integer = CInt(e.RowBounds.X + DataGridView1.RowHeadersWidth / 2 - 15)
    Dim iconY As Integer = CInt(e.RowBounds.Y + (DataGridView1.Rows(e.RowIndex).Height - 20))
    Dim rcImage As Rectangle
    ' The paint row index also indexes BindingSource1, because the grid is bound to it.
    Select Case CInt(BindingSource1.Item(e.RowIndex)("AttachmentType"))
      Case 15
        bMapImage = New Bitmap(ImageList1.Images(14))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 2, 21
        bMapImage = New Bitmap(My.Resources.cv30)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 4
        bMapImage = CType(ImageList1.Images(4), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 5
        Try
          Dim dataRow As DataRow = dsData.Tables("Contacts").Rows.Find(BindingSource1.Item(e.RowIndex)("Ref").ToString)
          Dim iType As Integer
          If dataRow Is Nothing Then
            iType = RRdata.DataServer.GetItem("Contacts", BindingSource1.Item(e.RowIndex)("Ref").ToString, "Descriptor")
          Else
            iType = CInt(dataRow("Descriptor"))
          End If

          If iType = 1 Then
            bMapImage = New Bitmap(ImageList1.Images(8))
          Else
            bMapImage = New Bitmap(ImageList1.Images(9))
          End If
          iCon = Icon.FromHandle(bMapImage.GetHicon)
        Catch ex As SocketException
          bMapImage = New Bitmap(ImageList1.Images(9))
          iCon = Icon.FromHandle(bMapImage.GetHicon)
        End Try
      Case 12 ' Map Reference
        bMapImage = CType(ImageList1.Images(10), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 6
        bMapImage = New Bitmap(ImageList1.Images(6))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 14 ' Windows File
        bMapImage = CType(ImageList1.Images(20), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 16
        bMapImage = New Bitmap(ImageList1.Images(26))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 19, 40, 63
        bMapImage = CType(ImageList1.Images(19), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 22
        bMapImage = New Bitmap(ImageList1.Images(22))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 23
        bMapImage = CType(ImageList1.Images(20), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 45
        bMapImage = New Bitmap(ImageList1.Images(26))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 48 ' Protected file
        bMapImage = CType(ImageList1.Images(20), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 49 ' Contract file
        bMapImage = CType(ImageList1.Images(20), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 50
        bMapImage = New Bitmap(ImageList1.Images(31))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 51
        bMapImage = New Bitmap(ImageList1.Images(32))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 52
        bMapImage = New Bitmap(ImageList1.Images(33))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 53
        bMapImage = New Bitmap(ImageList1.Images(30))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case 54, 55
        bMapImage = CType(ImageList1.Images(1), Bitmap)
        iCon = Icon.FromHandle(bMapImage.GetHicon)
      Case Else
        bMapImage = New Bitmap(ImageList1.Images(35))
        iCon = Icon.FromHandle(bMapImage.GetHicon)
    End Select
    If rcImage = New Rectangle() Then
      rcImage = New Rectangle(iconX, iconY, 14, 14)
      e.Graphics.DrawIcon(iCon, rcImage)
    End If
    ' DestroyIcon frees the handle made by GetHicon, which disposing an icon from FromHandle
    ' leaves alone; other platforms only dispose. The bitmap is disposed after the icon.
    If iCon IsNot Nothing Then
      If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iCon.Handle)
      iCon.Dispose()
    End If
    If bMapImage IsNot Nothing Then bMapImage.Dispose()
  End Sub

  ''' <summary>
  ''' Creates one attachment row for contactId, refreshes the grid and selects the new row. It
  ''' returns the new AttachmentId, or Nothing after showing the error.
  ''' </summary>
  Private Function AddAttachment(ByVal ddItems() As String, ByVal Type As Integer) As String
    Dim Text As String = String.Empty
    ' The description prompt appears only when dtSettings has no row with Id 205; a cancelled
    ' prompt gives an empty description.
    If RRdata.dtSettings.Select.Count(Function(p) p("Id") = 205) = 0 Then
      Text = InputBox("Please optionally enter descriptive text for this attachment", "Description")
    End If
    Try
      ' ddItems(0) becomes Ref and ddItems(2) the shown Filename; ddItems(1) is not read. Column 0
      ' of the new row holds the AttachmentId that is returned and searched for below.
      Dim drRow As DataRow = Datasource.GetNewAttachment()
      drRow("Id") = contactId
      drRow("Type") = 0
      drRow("AttachmentType") = Type
      drRow("Ref") = ddItems(0)
      drRow("Folder") = String.Empty
      drRow("Filename") = ddItems(2)
      drRow("Text") = Text
      ' Type 43 rows get no date here; ShowAttachments sets now when it finds the date null.
      If drRow("AttachmentType") <> 43 Then drRow("DateAttached") = DateTime.Now
      drRow.EndEdit()
      ' AddCVDate runs before ShowAttachments because it changes the view's RowFilter, which
      ' ShowAttachments then sets again.
      AddCVDate()
      ShowAttachments()

      DataGridView1.ClearSelection()
      ' After the refresh, the new row is found in the sorted binding source and made the current,
      ' selected row, so the description combo acts on it.
      Dim idx As Integer = BindingSource1.Find("AttachmentId", drRow(0).ToString)
      DataGridView1.CurrentCell = DataGridView1.Rows(idx).Cells(DataGridView1.FirstDisplayedScrollingColumnIndex) ' Mono leaves FirstDisplayedCell unset
      DataGridView1.Rows(idx).Selected = True
      ' In the supply-room setting, the preset description list drops open at once for the new
      ' row.
      If CType(RSObjectModel.Application.Settings, Settings).IsSupplyRoom Then
        ToolStripComboBox1.DroppedDown = True
      End If
      Return CStr(drRow(0))
    Catch ex As SocketException
      MessageBox.Show("Data Service not available")
      Return Nothing
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Public variant for other callers: it adds the same row with an empty description, with no
  ''' prompt and no reselection.
  ''' </summary>
  Public Function AddAttachment1(ByVal ddItems() As String, ByVal Type As Integer) As String
    Try
      Dim drRow As DataRow = Datasource.GetNewAttachment()
      drRow("Id") = contactId
      drRow("Type") = 0
      drRow("AttachmentType") = Type
      drRow("Ref") = ddItems(0)
      drRow("Folder") = String.Empty
      drRow("Filename") = ddItems(2)
      drRow("Text") = String.Empty
      If drRow("AttachmentType") <> 43 Then drRow("DateAttached") = DateTime.Now
      drRow.EndEdit()
      AddCVDate()
      ShowAttachments()
      Return CStr(drRow(0))
    Catch ex As SocketException
      MessageBox.Show("Data Service not available")
      Return Nothing
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Stamps DateCVAdded on a contact whose column 1 is 2, unless the view already holds a type 4
  ''' row for this Id. Any error is swallowed, so the attachment is still added.
  ''' </summary>
  Private Sub AddCVDate()
    Try
      If Datasource.ContactsTable.Columns.Contains("DateCVAdded") Then
        If drRow Is Nothing Then Exit Sub
        If CInt(drRow(1)) <> 2 Then
          ' Not a candidate
          Exit Sub
        End If
        'Check if there is a previous CV attached, exit if so
        dvAttached.RowFilter = String.Format("Id = '{0}' AND AttachmentType=4", contactId)
        ' Clearing the filter on this exit does no harm, because the calling AddAttachment runs
        ' ShowAttachments straight afterwards.
        If dvAttached.Count > 0 Then
          dvAttached.RowFilter = ""
          Exit Sub
        End If
        drRow("DateCVAdded") = DateTime.Now
        drRow.EndEdit()
        Datasource.CVAdded()
      End If
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Uploads the queued edited documents and stops following contact refreshes. Every row action
  ''' calls it first.
  ''' </summary>
  Public Sub EndEdit()
    Try
      RemoveHandler Datasource.OnContactRefreshed, AddressOf OnShowItem
      If tempfiles.Count > 0 Then
        Cursor.Current = Cursors.WaitCursor
        Dim failedTemp As New ArrayList
        Dim failedNew As New ArrayList
        ' Each queued pair is tried once. Successes put the local temp file on the component's
        ' delete list; failures are kept in order so the next EndEdit retries them. Example: with
        ' three queued and the second failing, one pair stays queued and one message is shown.
        For idx As Integer = 0 To tempfiles.Count - 1
          If RRdata.FileServer.SaveToFileServer(CStr(tempfiles(idx)), CStr(newFiles(idx))) Then
            Datasource.AddToDeleteList(CStr(tempfiles(idx)))
          Else
            failedTemp.Add(tempfiles(idx))
            failedNew.Add(newFiles(idx))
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
    Finally
      Cursor.Current = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Unhooks the combo, disposes the view and drops the shared references before closing; the pane
  ''' is not usable afterwards.
  ''' </summary>
  Public Sub CloseDown()
    RemoveHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged
    If Not dvAttached Is Nothing Then dvAttached.Dispose()
    dsData = Nothing
    Datasource = Nothing
    Close()
  End Sub

  ''' <summary>
  ''' CV picker: documents become 2, web pages 12 and PDFs 19. Files without an extension are
  ''' skipped silently; other extensions are reported one file at a time while the rest are still
  ''' processed.
  ''' </summary>
  Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If System.IO.Path.HasExtension(file) Then
        ext = System.IO.Path.GetExtension(file).ToLower
        Select Case ext
          Case ".doc", ".txt", ".rtf", ".docx"
            attachmentType = 2
          Case ".htm"
            attachmentType = 12
          Case ".pdf"
            attachmentType = 19
          Case Else
            MessageBox.Show("File is not a CV")
            Continue For
        End Select
        SaveAttachment(file, attachmentType)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Image picker: only image extensions are accepted, each as type 16.
  ''' </summary>
  Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If System.IO.Path.HasExtension(file) Then
        ext = System.IO.Path.GetExtension(file).ToLower
        Select Case ext
          Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
            attachmentType = 16
          Case Else
            MessageBox.Show("File is not a supported image")
            Continue For
        End Select
        SaveAttachment(file, attachmentType)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Photo picker: the same extensions as images, but stored as type 45, which ShowAttachments
  ''' labels Photo Image.
  ''' </summary>
  Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If System.IO.Path.HasExtension(file) Then
        ext = System.IO.Path.GetExtension(file).ToLower
        Select Case ext
          Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
            attachmentType = 45
          Case Else
            MessageBox.Show("File is not a supported photo image")
            Continue For
        End Select
        SaveAttachment(file, attachmentType)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Contract picker: every accepted extension becomes type 49.
  ''' </summary>
  Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If Path.HasExtension(file) Then
        ext = Path.GetExtension(file).ToLower
        Select Case ext
          Case ".doc", ".txt", ".rtf", ".docx"
            attachmentType = 49
          Case ".htm"
            attachmentType = 49
          Case ".pdf"
            attachmentType = 49
          Case Else
            MessageBox.Show("File is not a text document")
            Continue For
        End Select
        ' Comparing the table's row count before and after SaveAttachment shows whether a row was
        ' added; only then is the contact's AgreedTerms set and a log entry written.
        Dim attachmentCount As Integer = dsData.Tables("Attachments").Rows.Count
        SaveAttachment(file, attachmentType)
        If dsData.Tables("Attachments").Rows.Count = attachmentCount Then Continue For
        drRow("AgreedTerms") = True
        drRow.EndEdit()
        Datasource.CreateLog(0, contactId, "Contract document added to Attachments: " & Path.GetFileName(file), "", 1, DateTime.Now, "")
      End If
    Next
  End Sub

  ''' <summary>
  ''' Documents become 54 and PDFs 55; both are labelled Experience Summary.
  ''' </summary>
  Private Sub ToolStripMenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If System.IO.Path.HasExtension(file) Then
        ext = System.IO.Path.GetExtension(file).ToLower
        Select Case ext
          Case ".doc", ".txt", ".rtf", ".docx"
            attachmentType = 54
          Case ".pdf"
            attachmentType = 55
          Case Else
            MessageBox.Show("File is not the correct type")
            Continue For
        End Select
        SaveAttachment(file, attachmentType)
      End If
    Next
  End Sub

  ''' <summary>
  ''' General picker: known extensions map as in DragDrop, plus .xml as 41; anything else is stored
  ''' as 65.
  ''' </summary>
  Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
    Dim ext As String = ""
    Dim attachmentType As String = 1
    Dim files() As String = BrowseFiles()
    If files Is Nothing Then Exit Sub
    For Each file In files
      If Path.HasExtension(file) Then
        ext = Path.GetExtension(file).ToLower
        Select Case ext
          Case ".bmp", ".gif", ".jpg", ".jpeg", ".tif", ".png"
            attachmentType = 16
          Case ".doc", ".txt", ".rtf", ".docx"
            attachmentType = 2
          Case ".htm"
            attachmentType = 12
          Case ".pdf"
            attachmentType = 19
          Case ".xls", ".xlsx"
            attachmentType = 22
          Case ".xml"
            attachmentType = 41
          Case Else
            attachmentType = 65
        End Select
        SaveAttachment(file, attachmentType)
      End If
    Next
  End Sub

  Private Sub SaveAttachment(ByVal fileName As String, ByVal attachmentType As Integer)
    Dim pathPart(3) As String
    pathPart(1) = "Vacancies\Files\" & contactId.Replace("\", "-").Replace("/", "-") & "\"
    pathPart(2) = Path.GetFileName(fileName)
    Try
      Dim serverFolder As String = pathPart(1)
      sAttachedFile = serverFolder & pathPart(2)
      Cursor.Current = Cursors.WaitCursor
      If RRdata.FileServer.SaveToFileServer(fileName, serverFolder & Path.GetFileName(fileName)) Then
        pathPart(0) = sAttachedFile
        AddAttachment(pathPart, attachmentType)
      End If
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    Finally
      Cursor.Current = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the selected attachment if the settings allow deletion. Protected rows (48) also need
  ''' the user's AllowMenuAccess flag, and diary attachments (3) take their diary rows with them.
  ''' </summary>
  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
    Try
      If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
      Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
      If CType(RSObjectModel.Application.Settings, Settings).CanDeleteAttachments Then
        EndEdit()
        Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
        If row.Row.RowState = DataRowState.Deleted Then Exit Sub
        If CType(row("AttachmentType"), Integer) = 48 Then ' Protected file
          Dim drUser As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
          ' A current user missing from dtUsers cannot remove a protected row; nothing is shown.
          If drUser Is Nothing Then Exit Sub
          If Not CBool(drUser("AllowMenuAccess")) Then
            MessageBox.Show("You do not have permission to remove this attachment")
            Exit Sub
          End If
        End If
        If row.Row.RowState = DataRowState.Deleted Then Exit Sub
        If row("AttachmentType") = 3 Then ' Diary entry attached
          Dim dr() As DataRow = RRdata.DiaryData.DiaryTable.Select(String.Format("DiaryItemId = '{0}'", row("Ref")))
          If dr.Length <> 0 Then
            For Each foundRow As DataRow In dr
              foundRow.Delete()
            Next
          End If
        End If
        row.Delete()
        ShowAttachments()
      Else
        MessageBox.Show("You must be a Manager or Administrator to remove an Attachment")
      End If
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the selected attachment by raising ShowFile.
  ''' </summary>
  Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    Try
      EndEdit()
      Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
      If row.Row.RowState = DataRowState.Deleted Then Exit Sub
      Select Case CType(row("AttachmentType"), Integer)
        ' Stored file types are fetched to a temp file, which is put on the delete list before
        ' ShowFile is raised; link types pass Ref unchanged. Contacts, vacancies, companies and
        ' diary rows fall through and do nothing.
        Case 1, 2, 4, 14, 16, 19, 21, 22, 23, 40, 41, 45, 48, 49, 54, 55, 63, 65
          Try
            Dim returnFile As String = RRdata.FileServer.ToTempFile(row("Ref").ToString)
            If returnFile Is Nothing Then Exit Sub
            Datasource.AddToDeleteList(returnFile)
            RaiseEvent ShowFile(returnFile)
          Catch ex As Exception
            MessageBox.Show(ex.ToString)
          End Try
        Case 43, 50, 51, 52, 53
          RaiseEvent ShowFile(row("Ref").ToString)
      End Select
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  ''' <summary>
  ''' In a narrow pane these drop-downs sit in the toolbar's overflow, which Mono leaves open when
  ''' an item of theirs is clicked, so it is closed here.
  ''' </summary>
  Private Sub DropDownItemClicked(ByVal sender As System.Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked, ToolStripDropDownButton2.DropDownItemClicked, ToolStripDropDownButton4.DropDownItemClicked
    ToolStrip1.OverflowButton.HideDropDown()
  End Sub

  ''' <summary>
  ''' Marks a CV or PDF as public (2 to 21, 19 to 40); other types are left alone.
  ''' </summary>
  Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    EndEdit()
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Select Case CInt(row("AttachmentType"))
      Case 2
        row("AttachmentType") = 21
        row("Folder") = "Public CV"
      Case 19
        row("AttachmentType") = 40
        row("Folder") = "Public PDF File"
      Case Else
        Exit Sub
    End Select
    row.EndEdit()
    ShowAttachments()
  End Sub

  ''' <summary>
  ''' Reverses ToolStripMenuItem7: 21 back to 2 and 40 back to 19.
  ''' </summary>
  Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    EndEdit()
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Select Case CInt(row("AttachmentType"))
      Case 21
        row("AttachmentType") = 2
        row("Folder") = "CV"
      Case 40
        row("AttachmentType") = 19
        row("Folder") = "PDF File"
      Case Else
        Exit Sub
    End Select
    row.EndEdit()
    ShowAttachments()
  End Sub

  Private Sub CloseWord()
    Doc_Close()
    Word_Quit_Handler()
  End Sub

  ''' <summary>
  ''' Queues the current temp file and its server path as a pair before closing, so the EndEdit call
  ''' uploads it straight away.
  ''' </summary>
  Private Sub Doc_CloseSave()
    tempfiles.Add(tempFile)
    newFiles.Add(newFile)

    Doc_Close()
    EndEdit()
  End Sub

  ''' <summary>
  ''' Saves a copy of a stored file wherever the user chooses; other types, and rows with an empty
  ''' Ref, are ignored.
  ''' </summary>
  Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Select Case CInt(row("AttachmentType"))
      Case 2, 4, 16, 19, 21, 22, 40, 45, 54, 55
        If Not String.IsNullOrEmpty(row("Ref").ToString) Then
          Dim dlg As New SaveFileDialog()
          dlg.FileName = Path.GetFileName(row("Ref").ToString)
          dlg.InitialDirectory = RRdata.sMyDocs
          If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
              Cursor.Current = Cursors.WaitCursor
              Dim returnFile As String = RRdata.FileServer.ToTempFile(row("Ref").ToString)
              If returnFile Is Nothing Then
                MessageBox.Show("File not found on server", "Download File")
                dlg.Dispose()
                Exit Sub
              Else
                ' An existing file at the chosen path is deleted first because File.Move does not
                ' overwrite; the temp copy is moved rather than copied, so none is left behind.
                If File.Exists(dlg.FileName) Then File.Delete(dlg.FileName)
                File.Move(returnFile, dlg.FileName)
              End If
            Catch ex As Exception
              MessageBox.Show(ex.ToString)
            Finally
              Cursor.Current = Cursors.Default
            End Try
          End If
          dlg.Dispose()
        End If
    End Select
  End Sub

  ''' <summary>
  ''' CV and PDF types are attached with contactId, other types without it. A failure on one
  ''' attachment is shown and the loop continues; errors outside the loop are also shown.
  ''' </summary>
  Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
    Try
      If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
      EndEdit()
      Dim frmMailer As Emailer2 = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource), Emailer2)
      frmMailer.SetCallingDoc(RSObjectModel.Application.ActiveDocument)
      ' With MultiSelect off, this loop sees at most the one selected row.
      For Each row As DataGridViewRow In DataGridView1.SelectedRows
        Dim drv As DataRowView = CType(BindingSource1.Item(row.Index), DataRowView)
        If drv Is Nothing Then Continue For
        If drv.Row.RowState = DataRowState.Deleted Then
          Continue For
        End If
        Dim fileRef As String = drv("Ref").ToString
        Select Case CInt(drv("AttachmentType"))
          Case 1, 2, 4, 12, 14, 16, 19, 21, 22, 40, 41, 43, 63
            Try
              Select Case CInt(drv("AttachmentType"))
                Case 2, 19, 21, 40, 63
                  frmMailer.AddAttachment(fileRef, contactId, 9, "")
                Case Else
                  frmMailer.AddAttachment(fileRef, "", 9, "")
              End Select
            Catch ex As Exception
              MessageBox.Show(ex.ToString)
            End Try
        End Select
      Next
      ' The contact is logged as a recipient even when the row was not of a sendable type.
      frmMailer.LogRecipient(contactId, "Contact")
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    EndEdit()
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    If CInt(row("AttachmentType")) <> 16 Then Exit Sub
    row("AttachmentType") = 45
    row("Folder") = "Photo"
    row.EndEdit()
    ShowAttachments()
  End Sub

  ''' <summary>
  ''' Opens the selected CV or PDF in the CV Composer, together with the contact's Id and name.
  ''' </summary>
  Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Dim fileRef As String = row("Ref").ToString
    Try
      Cursor.Current = Cursors.WaitCursor
      Select Case row("AttachmentType")
        ' The empty Case lets these CV and PDF types through; Exit Sub for the others still runs
        ' the Finally that restores the cursor.
        Case 2, 4, 21, 19, 40, 63
        Case Else
          MessageBox.Show("Not valid file for the CV Composer")
          Exit Sub
      End Select
      Dim compose As CVComposer = CType(RRdata.DisplayForms.ShowForm(GetType(CVComposer), "CV Composer"), CVComposer)
      compose.ContactId = contactId
      compose.DisplayName = DisplayName
      compose.ShowCV(fileRef)
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    Finally
      Cursor.Current = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Lets the user type a free description for the selected row, with the current text as default.
  ''' </summary>
  Private Sub EnterDescription()
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    EndEdit()
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    Dim sInput As String = InputBox("Enter text for " + row("Filename"), "Attachment Notes", row("Text").ToString)
    ' InputBox returns an empty string on Cancel, so cancelling or clearing the box keeps the old
    ' text.
    If Not String.IsNullOrEmpty(sInput) Then
      row("Text") = sInput
      row.EndEdit()
    End If
  End Sub

  ''' <summary>
  ''' Returns the chosen paths, or Nothing on cancel or error. It remembers the first file's folder
  ''' for the next dialog.
  ''' </summary>
  Private Function BrowseFiles() As String()
    Dim dlg As OpenFileDialog = Nothing
    Try
      dlg = New OpenFileDialog()
      dlg.InitialDirectory = currentDirectory
      dlg.Filter = "All files (*.*)|*.*"
      dlg.RestoreDirectory = False
      dlg.Title = "Select one or more files to Attach"
      dlg.Multiselect = True
      If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
        Dim theFiles As String() = dlg.FileNames
        If theFiles.Length = 0 Then Return Nothing
        currentDirectory = Path.GetDirectoryName(theFiles(0))
        Return theFiles
      End If
      Return Nothing
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
      Return Nothing
    Finally
      dlg.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Adds a web link row. The URL is checked for three keywords in a fixed order, the first match
  ''' choosing 51, 50 or 52 and a default label; otherwise the type is 53 and the label defaults to
  ''' Web Link.
  ''' </summary>
  Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
    Dim dlg As AttachURL = Nothing
    Try
      dlg = New AttachURL()
      If dlg.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
      Dim url As String = dlg.URL
      Dim linkLabel As String = dlg.LinkLabel
      Dim attachType As Integer = 53
      If url.ToLower.Contains("facebook") Then
        attachType = 51
        If String.IsNullOrEmpty(linkLabel) Then linkLabel = "Facebook"
      ElseIf url.ToLower.Contains("linkedin") Then
        attachType = 50
        If String.IsNullOrEmpty(linkLabel) Then linkLabel = "LinkedIn"
      ElseIf url.ToLower.Contains("twitter") Then
        attachType = 52
        If String.IsNullOrEmpty(linkLabel) Then linkLabel = "Twitter"
      End If
      If String.IsNullOrEmpty(linkLabel) Then linkLabel = "Web Link"
      Dim ddItems(4) As String
      ddItems(0) = url
      ddItems(1) = ""
      ddItems(2) = linkLabel
      AddAttachment(ddItems, attachType)
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    Finally
      ' Exit Sub on Cancel still runs this Finally, so the dialog is disposed either way.
      dlg.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' The sentinel item opens free-text entry; any other item copies its text into the selected
  ''' row's description.
  ''' </summary>
  Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If ToolStripComboBox1.Text.StartsWith("Enter Desc") Then
      EnterDescription()
      Exit Sub
    End If
    If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
    Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
    EndEdit()
    Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)
    If row.Row.RowState = DataRowState.Deleted Then Exit Sub
    row("Text") = ToolStripComboBox1.Text
    row.EndEdit()
  End Sub

  ''' <summary>
  ''' Shows the preset list if there is one, otherwise prompts for free text.
  ''' </summary>
  Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
    If ToolStripComboBox1.Items.Count > 0 Then
      ToolStripComboBox1.DroppedDown = True
    Else
      EnterDescription()
    End If
  End Sub

  ''' <summary>
  ''' Drag threshold read in Load, and the box around the last press on a row; an empty box means no
  ''' drag may start.
  ''' </summary>
  Dim dragsize As Size
  Dim DragRectangle As Rectangle
  ''' <summary>
  ''' Starts a drag of the selected row once the left button moves outside the box set by
  ''' DataGridView1_MouseDown. The row is encoded as a comma-separated record that DragDrop in
  ''' another attachment pane turns back into a row.
  ''' </summary>
  Private Sub DataGridView1_MouseMove(ByVal sender As Object,
                                    ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
    Try
      If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
      Dim iRow As Integer = DataGridView1.SelectedRows.Item(0).Index
      Dim row As DataRowView = CType(BindingSource1.Item(iRow), DataRowView)

      If (e.Button And MouseButtons.Left) = MouseButtons.Left _
        AndAlso DragRectangle <> Rectangle.Empty _
        And Not DragRectangle.Contains(e.X, e.Y) Then

        ' Codes mirror DragDrop's cases. Example: a type 16 row sends 13 and comes back as 16; a
        ' type 1 row sends 3 and comes back as 1; types 19, 40 and 65 send 14, which returns as 19
        ' only when the Filename ends in .pdf. Other types cannot be dragged.
        Dim itemText As String
        Select Case CInt(row("AttachmentType"))
          Case 1
            itemText = "3," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 2, 21
            itemText = "2," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 3
            itemText = "5," & row("Ref").ToString  ' Diary entry
          Case 4
            itemText = "8," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 5 ' Contact
            itemText = "0," + row("Ref")
          Case 6 ' Vacancy
            itemText = "1," + row("Ref")
          Case 14
            itemText = "3," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 16
            itemText = "13," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 19, 40, 65
            itemText = "14," + row("Ref") + "," + row("Folder") + "," + row("Filename").ToString
          Case 43 ' Web Link
            If drRow Is Nothing Then Exit Sub
            ' Web links carry the AttachmentId, label, contact name and Id instead of a Ref, and
            ' need a contact row.
            itemText = "24," + row(0).ToString + "," + row("Filename").ToString + "," + drRow("DisplayName") + "," + contactId
          Case Else
            Exit Sub
        End Select
        Dim dataObj As New DataObject(DataFormats.CommaSeparatedValue, itemText)
        DataGridView1.DoDragDrop(dataObj, DragDropEffects.Copy)
        ' Clearing the box after the drag stops the same press from starting another drag.
        DragRectangle = Rectangle.Empty
      End If
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Records where a drag may start. Pressing outside any row clears the box; a right-button press
  ''' leaves it unchanged.
  ''' </summary>
  Private Sub DataGridView1_MouseDown(ByVal sender As Object,
                                   ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
    If BindingSource1.Count = 0 Then Exit Sub
    If DataGridView1.HitTest(e.X, e.Y).RowIndex < 0 Then
      DragRectangle = New Rectangle()
      Exit Sub
    End If
    If e.Button <> MouseButtons.Right Then
      ' Remember the point where the mouse down occurred. 
      ' The DragSize indicates the size that the mouse can move 
      ' before a drag event should be started. 

      ' Create a rectangle using the DragSize, with the mouse position 
      ' being at the center of the rectangle. 
      DragRectangle = New Rectangle(
                           New Point(CInt((e.X - (dragsize.Width / 2))),
                                     CInt((e.Y - (dragsize.Height / 2)))),
                                   dragsize)
    End If
  End Sub
End Class
