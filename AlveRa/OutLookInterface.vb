' Lets the user browse Outlook folders through MAPI, list either contacts or document attachments
' from one chosen folder in a grid, and mark which rows to bring in. Import then adds marked
' contacts as new rows to the business DataSet, or saves marked attachments to disk. Load opens
' Outlook, builds the dtEntries table and docks a folder panel and a wizard panel. Events from
' those panels drive FolderSelect, Actions, Import and OnMainFolderSelected. Both modes share
' dtEntries and the last opened Folder, so Import must run against the same folder that filled the
' grid. CloseQuery offers to save DataSet changes before the form goes away.
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Common
Imports Microsoft.Office.Interop
Imports System.Net.Sockets
Imports System.IO

Public Class OutLookInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Image list handed to each docked content; it is not filled anywhere in this class.
    ''' </summary>
    Protected internalImages As System.Windows.Forms.ImageList
    Protected dockMan As DockingManager
    ''' <summary>
    ''' One grid table serves both modes. CreateTable gives it both contact and attachment columns,
    ''' and Contacts or Attachments hides whichever set the current mode does not use.
    ''' </summary>
    Dim dtEntries As New DataTable("Entries")
    Dim Folders As OutlookPanel
    ''' <summary>
    ''' Set in Load. If Outlook cannot be created, Load returns early and this field and olns stay
    ''' Nothing.
    ''' </summary>
    Dim ol As Microsoft.Office.Interop.Outlook.Application
    Dim olns As Outlook.NameSpace
    ''' <summary>
    ''' Folder last opened by FolderSelect. AddContact and AddAttachment read items from it again,
    ''' so it must still be the folder whose items fill the grid.
    ''' </summary>
    Dim Folder As Outlook.MAPIFolder   ' A folder for items of the MAPIFolder class.
    ''' <summary>
    ''' Root store whose subtree is shown in the folder panel; GetFolderByName searches downward
    ''' from here.
    ''' </summary>
    Dim objFolder As Outlook.MAPIFolder
    Dim sMainFolder As String = ""
    Dim Inbox
    Dim alGrid As New ArrayList
    Dim alSelected As New ArrayList
    ''' <summary>
    ''' Filters which folders GetFolderInfo puts in the tree; Actions sets it from the wizard.
    ''' </summary>
    Dim DisplayType As Integer = 0
    '0=All,1=Contacts,2=Mail
    Dim bContacts As Boolean = True
    Dim iCurrentRow As Integer
    Dim wiz As OutlookWizard
    ''' <summary>
    ''' Supplies dsData, and is later asked to Save and Dispose by CloseQuery.
    ''' </summary>
    Public DataSource As New BusinessComponent
    Dim dsData As DataSet

    Private Sub OutLookInterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Outlook startup has its own Try, so a missing Outlook shows one message and skips the
        ' setup below, which would otherwise touch a Nothing namespace.
        Try
            dsData = DataSource.GetDataSet
            ol = New Microsoft.Office.Interop.Outlook.Application
            olns = ol.GetNamespace("MAPI")
        Catch ex As Exception
            MessageBox.Show("Outlook is not available")
            Exit Sub
        End Try

        Try
            Randomize()
            dockMan = New DockingManager(Me, VisualStyle.IDE)
            ' CreateTable must run before binding so the grid gets its columns. SetForm creates
            ' the Folders panel that the store loop below fills.
            CreateTable()
            SetForm()
            BindingSource1.DataSource = dtEntries
            With DataGridView1
                'color adjust on row selection
                'antidote to shortcomings of windows 2000
                .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
                .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                .BorderStyle = BorderStyle.None
                .ReadOnly = True
                .AllowUserToDeleteRows = False
                .AllowUserToAddRows = False
                .AllowDrop = True
                ' Columns are sized to content once, then switched to Fill so they stretch with
                ' the form.
                .AutoResizeColumns()
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .MultiSelect = True
                .BackgroundColor = Color.White
                .RowsDefaultCellStyle.BackColor = Color.White
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                .GridColor = Color.Gainsboro
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView1.DataSource = BindingSource1
            End With
            ' The first store becomes the default root until the user picks another main folder.
            objFolder = olns.Folders.GetFirst
            sMainFolder = objFolder.Name
            ' MAPI collections are 1-based, so the loop runs from 1 to Count. Each top-level store
            ' name goes to the panel, which reports a zero-based index back to
            ' OnMainFolderSelected.
            For i = 1 To olns.Folders.Count
                Folders.AddMainFolder(olns.Folders.Item(i).Name)
            Next i
            ' Applies the current application style now and follows later changes; CloseQuery
            ' removes this handler.
            Me.Style(RSObjectModel.Application.UIStyle)
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Me.Style(e.Data)
    End Sub

    ''' <summary>
    ''' Picks a docking style by prefix. A name starting with "O" selects Office2003 and one
    ''' starting with "ID" selects IDE2005; any other name leaves the current style unchanged.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") = True Then
            dockMan.Style = VisualStyle.Office2003
        ElseIf Style.StartsWith("ID") Then
            dockMan.Style = VisualStyle.IDE2005
        ElseIf Style.StartsWith("ID") Then
            dockMan.Style = VisualStyle.Plain
        ElseIf Style.StartsWith("ID") Then
            dockMan.Style = VisualStyle.Office2007Blue
        End If
    End Sub

    ''' <summary>
    ''' Hides every column, then shows only the contact columns in a fixed order, and shows
    ''' ContactType under the header "Import As". Looking up a column by a name it does not have
    ''' throws.
    ''' </summary>
    Private Sub Contacts()
        For Each dc As DataGridViewColumn In DataGridView1.Columns
            dc.Visible = False
        Next
        With DataGridView1
            .Columns("Imported").Visible = True
            .Columns("Imported").DisplayIndex = 0
            .Columns("Name").Visible = True
            .Columns("Name").DisplayIndex = 1
            .Columns("Company").Visible = True
            .Columns("JobTitle").Visible = True
            .Columns("JobTitle").DisplayIndex = 2
            .Columns("ContactType").Visible = True
            .Columns("ContactType").HeaderText = "Import As"
            .Columns("Email").Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Hides every column, then shows only the attachment columns, with Saveas under the header
    ''' "Save As".
    ''' </summary>
    Private Sub Attachments()
        For Each dc As DataGridViewColumn In DataGridView1.Columns
            dc.Visible = False
        Next
        With DataGridView1
            .Columns("Imported").Visible = True
            .Columns("Imported").DisplayIndex = 0
            .Columns("SenderName").Visible = True
            .Columns("AttachmentName").Visible = True
            .Columns("Saveas").Visible = True
            .Columns("Saveas").HeaderText = "Save As"
        End With
    End Sub

    Private Sub SetForm()
        ' The grid fills the space between the folder panel, docked left, and the wizard, docked
        ' right.
        dockMan.InnerControl = DataGridView1
        dockMan.AutoResize = False                                 ' Turn off automatic resizing of docked windows
        Folders = New OutlookPanel
        ' Panel events are the only route into folder selection, import and switching stores.
        AddHandler Folders.FolderSelected, AddressOf FolderSelect
        AddHandler Folders.ImportClicked, AddressOf Import
        AddHandler Folders.MainFolderSelected, AddressOf OnMainFolderSelected
        Dim fline As Content = dockMan.Contents.Add(Folders, "Outlook Folders", internalImages, 1)
        fline.DisplaySize = New Size(200, 150)                 ' Use internal images collection
        dockMan.AddContentWithState(fline, State.DockLeft)       ' Dock the newly created control to the left side
        wiz = New OutlookWizard
        AddHandler wiz.OutlookAction, AddressOf Actions
        Dim fline2 As Content = dockMan.Contents.Add(wiz, "Wizard", internalImages, 1)
        fline2.DisplaySize = New Size(200, 150)
        dockMan.AddContentWithState(fline2, State.DockRight)
    End Sub

    ''' <summary>
    ''' Handles wizard steps by index. Indexes 0 and 1 switch to contact or mail mode and rebuild
    ''' the folder tree. Indexes 2 and 3 both run Import, and 4 and 5 tick or untick Transfer on
    ''' every bound row. Only 0, 1 and unlisted indexes reach the rebuild at the end.
    ''' </summary>
    Private Sub Actions(ByVal Index As Integer)
        Try
            Select Case Index
                Case 0
                    bContacts = True
                    DisplayType = 1
                    ' Each mode gets its own context menu: the contact menu sets import types, and
                    ' the mail menu sets save names.
                    DataGridView1.ContextMenuStrip = ContextMenuStrip1
                Case 1
                    bContacts = False
                    DisplayType = 2
                    DataGridView1.ContextMenuStrip = ContextMenuStrip2
                Case 2
                    Import()
                    Exit Sub
                Case 3
                    Import()
                    Exit Sub
                Case 4 ' Select All
                    If BindingSource1.Count = 0 Then Exit Sub
                    Dim dv As DataRowView
                    ' Select All also copies each row's attachment name into Saveas, so Import
                    ' will save every file under its own name.
                    For Each dv In BindingSource1
                        dv("Transfer") = True
                        dv("Saveas") = dv("AttachmentName")
                    Next
                    Exit Sub
                Case 5 ' Select None
                    If BindingSource1.Count = 0 Then Exit Sub
                    Dim dv As DataRowView
                    For Each dv In BindingSource1
                        dv("Transfer") = False
                    Next
                    Exit Sub
            End Select
            ' The grid and tree are cleared before refilling, so the tree shows only folders that
            ' match the new DisplayType.
            dtEntries.Clear()
            Folders.ClearTree()
            Folders.AddFolder("", objFolder.Name)
            ShowFolders()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try

    End Sub

    Private Sub OnMainFolderSelected(ByVal Name As String, ByVal index As Integer)
        Folders.ClearTree()
        ' The panel index is zero-based and MAPI's is 1-based, so index 0 maps to Item(1).
        objFolder = olns.Folders.Item(index + 1)
        Folders.AddFolder("", objFolder.Name)
        ShowFolders()
    End Sub

    Private Sub ShowFolders()
        Try
            ' Only direct children of the root are passed in here; GetFolderInfo recurses for the
            ' deeper levels.
            For i = 1 To objFolder.Folders.Count
                GetFolderInfo(objFolder.Folders.Item(i))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a folder under its parent's name, then recurses into its children, but only when its
    ''' default item type fits DisplayType. Mode 0 accepts contact or mail folders, 1 only contacts
    ''' and 2 only mail. A folder that fails the test is skipped with its whole subtree, so in mode
    ''' 1 a contacts folder inside a mail folder never appears.
    ''' </summary>
    Private Sub GetFolderInfo(ByVal fldFolder)
        Dim Folder
        Dim ParName

        Try
            Select Case DisplayType
                Case 0
                    If fldFolder.DefaultItemType <> Outlook.OlItemType.olContactItem And
                    fldFolder.DefaultItemType <> Outlook.OlItemType.olMailItem Then Exit Sub
                Case 1
                    If fldFolder.DefaultItemType <> Outlook.OlItemType.olContactItem Then Exit Sub
                Case 2
                    If fldFolder.DefaultItemType <> Outlook.OlItemType.olMailItem Then Exit Sub
            End Select
            ' The panel receives names only, so tree nodes are linked by parent name.
            ParName = fldFolder.Parent.Name
            Folders.AddFolder(ParName, fldFolder.Name)
            If fldFolder.Folders.Count > 0 Then
                For Each Folder In fldFolder.Folders
                    GetFolderInfo(Folder)
                Next Folder
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the clicked folder by trimmed name and fills the grid from it. When names repeat,
    ''' the first depth-first match wins. If no folder matches, Folder is Nothing, and the
    ''' DefaultItemType check throws into the catch.
    ''' </summary>
    Private Sub FolderSelect(ByVal Name As String)
        Dim li As Object
        Dim c As Object
        dtEntries.Clear()
        Try
            Cursor.Current = Cursors.WaitCursor
            Folder = GetFolderByName(objFolder, Name.Trim)
            If Folder.DefaultItemType = Outlook.OlItemType.olContactItem Then
                li = Folder.Items
                bContacts = True
                Contacts()
                ' Fills the first four columns by position, which CreateTable defines as Name,
                ' Company, Email and JobTitle. Each row starts unticked, not imported and set to
                ' "Don't Import".
                For Each c In li
                    Dim dr As DataRow = dtEntries.NewRow
                    dr.Item(0) = c.FullName
                    dr.Item(1) = c.CompanyName
                    dr.Item(2) = c.Email1Address
                    dr.Item(3) = c.JobTitle
                    dr.Item("Transfer") = False
                    dr.Item("ContactType") = "Don't Import"
                    dr.Item("Imported") = False
                    dtEntries.Rows.Add(dr)
                Next
                RSObjectModel.Application.ShowStatus(Me, dtEntries.Rows.Count.ToString & " Contacts in " & Folder.Name)
                ' Preselects the first row so the grid has a current row when it is not empty.
                If BindingSource1.Count > 0 Then DataGridView1.Rows(0).Selected = True
                Cursor.Current = Cursors.Default
            ElseIf Folder.DefaultItemType = Outlook.OlItemType.olMailItem Then
                bContacts = False
                Attachments()
                ' dtEntries was cleared on entry, so this message reports 0; ShowAttachments posts
                ' the real count once it has filled the table.
                RSObjectModel.Application.ShowStatus(Me, dtEntries.Rows.Count.ToString & " Attachments in " & Folder.Name)
                ShowAttachments(Folder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor on both branches and on errors.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Depth-first, parent before children. Returns the first folder whose name equals sFolderName,
    ''' or Nothing when no folder in the subtree matches.
    ''' </summary>
    Private Function GetFolderByName(ByVal olFolder As Outlook.MAPIFolder, _
    ByVal sFolderName As String) As Outlook.MAPIFolder
        If olFolder.Name = sFolderName Then
            Return olFolder
        ElseIf (olFolder.Folders.Count > 0) Then
            For Each o1 As Outlook.MAPIFolder In olFolder.Folders

                Dim olSubFolder = GetFolderByName(o1, sFolderName)
                If Not olSubFolder Is Nothing Then
                    Return olSubFolder
                End If
            Next
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Column order matters because FolderSelect writes contact fields by index 0 to 3.
    ''' CaseSensitive False makes string comparisons in this table's filters ignore case.
    ''' </summary>
    Private Sub CreateTable()
        dtEntries.CaseSensitive = False

        Dim col As DataColumn = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Name"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Company"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Email"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "JobTitle"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "ContactType"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "SenderName"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "AttachmentName"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.Boolean")
        col.ColumnName = "Transfer"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.Boolean")
        col.ColumnName = "Imported"
        dtEntries.Columns.Add(col)

        col = New DataColumn
        col.DataType = System.Type.GetType("System.String")
        col.ColumnName = "Saveas"
        dtEntries.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Lists one row per attachment whose extension, compared in lower case, is .doc, .docx, .rtf,
    ''' .pdf or .txt. For example, "CV.PDF" is listed and "photo.jpg" is not. Items that are not
    ''' MailItem objects are passed over by the type test.
    ''' </summary>
    Private Sub ShowAttachments(ByVal Folder As Outlook.MAPIFolder)
        Dim AttCount As Integer = 0
        Dim mItem As Outlook.MailItem
        Dim dr As DataRow
        Dim AttName As String = Nothing

        dtEntries.Clear()
        Try
            For Each oItem As Object In Folder.Items
                If Not TypeOf oItem Is Outlook.MailItem Then Continue For
                mItem = CType(oItem, Outlook.MailItem)
                If mItem.Attachments.Count > 0 Then
                    ' Attachments are 1-based. An error on one attachment is swallowed so the rest
                    ' are still listed, and AttName keeps the last name tried for the outer
                    ' message.
                    For AttCount = 1 To mItem.Attachments.Count
                        Try
                            AttName = mItem.Attachments(AttCount).FileName
                            Select Case Path.GetExtension(mItem.Attachments(AttCount).FileName).ToLower
                                Case ".doc", ".docx", ".rtf", ".pdf", ".txt"
                                    dr = dtEntries.NewRow
                                    dr("SenderName") = mItem.SenderName
                                    dr("AttachmentName") = mItem.Attachments(AttCount).FileName
                                    dr("Transfer") = False
                                    ' Saveas starts as "Don't Import", which Import skips until
                                    ' the user gives the row a name.
                                    dr("Saveas") = "Don't Import"
                                    dr("Imported") = False
                                    dtEntries.Rows.Add(dr)
                            End Select
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Next
            RSObjectModel.Application.ShowStatus(Me, dtEntries.Rows.Count.ToString & " Attachments in " & Folder.Name)
            If BindingSource1.Count > 0 Then DataGridView1.Rows(0).Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString & "  " & AttName)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the source attachment again by matching sender name and file name across every mail
    ''' item in Folder. Each match is saved under sNewCVs followed by the row's Saveas name, so
    ''' several mails from one sender with the same file name all write to the same target. The name
    ''' check runs first, so a Saveas holding a path is rejected before anything is written.
    ''' </summary>
    Friend Sub AddAttachment(ByVal dv As DataRowView)
        Dim mItem As Outlook.MailItem
        Dim AttCount As Integer = 0
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim saveName As String = dv("Saveas").ToString
            If Not IsPlainFileName(saveName) Then
                Throw New ArgumentException("Invalid file name: " & saveName)
            End If
            For Each oItem As Object In Folder.Items
                If Not TypeOf oItem Is Outlook.MailItem Then Continue For
                mItem = CType(oItem, Outlook.MailItem)
                ' Sender and file name are the only link between a grid row and its mail item.
                If (mItem.SenderName IsNot System.DBNull.Value AndAlso
                    mItem.SenderName = dv("SenderName")) Then
                    If mItem.Attachments.Count > 0 Then
                        For AttCount = 1 To mItem.Attachments.Count
                            If (mItem.Attachments.Item(AttCount).FileName.ToString = dv("AttachmentName").ToString) Then
                                mItem.Attachments.Item(AttCount).SaveAsFile(sNewCVs + saveName)
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error in AddAttachment " & dv("AttachmentName") & " " & ex.ToString)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Accepts only a bare file name. Empty, ".", ".." or any character from
    ''' Path.GetInvalidFileNameChars gives False, and so does a backslash, a separator where
    ''' MONO_IOMAP maps paths.
    ''' </summary>
    Friend Shared Function IsPlainFileName(ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) Then Return False
        If fileName = "." OrElse fileName = ".." Then Return False
        Return fileName.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso Not fileName.Contains("\")
    End Function

    ''' <summary>
    ''' Walks the bound rows in view order. A contact row is imported when its ContactType does not
    ''' start with "Don't" and Imported is false; an attachment row uses the same test on Saveas.
    ''' iIndex counts every row, so AddContact gets the row's position. For example, three rows
    ''' typed Client, Don't Import and Candidate give AddContact(0), AddContact(2) and "2 Items
    ''' Imported".
    ''' </summary>
    Private Sub Import()
        Dim iIndex, iCount As Integer
        Dim dv As DataRowView

        iCount = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            If bContacts Then
                For Each dv In BindingSource1
                    If (Not (dv("ContactType").ToString.StartsWith("Don't")) And
                     Not (dv("Imported"))) Then
                        AddContact(iIndex)
                        ' Marking the row stops a second Import from adding it again.
                        dv("Imported") = True
                        iCount = iCount + 1
                    End If
                    iIndex = iIndex + 1
                Next
            Else
                For Each dv In BindingSource1
                    If (Not (dv("SaveAs").ToString.StartsWith("Don't")) And
                    Not (dv("Imported"))) Then
                        AddAttachment(dv)
                        dv("Imported") = True
                        iCount = iCount + 1
                    End If
                Next
            End If
            MessageBox.Show(iCount.ToString & " Items Imported")
        Catch ex As Exception
            MessageBox.Show("Error in Import " & iCount.ToString & " " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Contacts row from the Outlook item at the same position as grid row Index, so grid
    ''' order must match the order FolderSelect read from Folder.Items. Items are 1-based, hence
    ''' Index + 1. Each text field is cut to its column width by StringLimit, and the new key comes
    ''' from the factory.
    ''' </summary>
    Private Sub AddContact(ByVal Index As Integer)
        Dim contactItem As Object
        Dim dr As DataRow, ar As DataRow
        Dim dv As DataRowView

        Try
            Dim li = Folder.Items
            dv = BindingSource1.Item(Index)
            contactItem = Folder.Items.Item(Index + 1)
            dr = dsData.Tables("Contacts").NewRow
            dr(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
            ' Registration date is stored as today at noon.
            dr("RegDate") = Date.Today.AddHours(12)
            dr("Lastupdate") = DateTime.Now
            dr("UserName") = sLogInName
            dr("Comments") = StringLimit(contactItem.Body, 4000)
            dr("County") = ""
            dr("Country") = ""
            dr("LastName") = StringLimit(contactItem.LastName, 100)
            dr("FirstName") = StringLimit(contactItem.FirstName, 50)
            dr("DisplayName") = StringLimit(dr("FirstName") & " " & dr("LastName"), 100)
            dr("Title") = StringLimit(contactItem.Title, 10)
            dr("Company") = StringLimit(contactItem.CompanyName, 100)
            dr("JobTitle") = StringLimit(contactItem.JobTitle, 200)
            dr("Department") = StringLimit(contactItem.Department, 50)
            dr("Sector") = ""
            dr("Email") = StringLimit(contactItem.Email1Address, 100)
            dr("AgreedToEMail") = False
            dr("DirectTel") = StringLimit(contactItem.BusinessTelephoneNumber, 50)
            dr("WorkTel") = StringLimit(contactItem.BusinessTelephoneNumber, 50)
            dr("MobileTel") = StringLimit(contactItem.MobileTelephoneNumber, 50)
            dr("Fax") = StringLimit(contactItem.BusinessFaxNumber, 50)
            dr("HomeTel") = StringLimit(contactItem.HomeTelephoneNumber, 50)
            dr("WebSite") = StringLimit(contactItem.WebPage, 200)

            ' Candidates and Contractors take their home address as the main address. All other
            ' types take the business address, and also get linked Addresses rows: Other when
            ' present, Business always, and Home when present. Each linked row points back to the
            ' contact's key through its second column.
            If dv("ContactType") = "Candidate" Or dv("ContactType") = "Contractor" Then
                dr("Address1") = StringLimit(contactItem.HomeAddressStreet, 100)
                dr("City") = StringLimit(contactItem.HomeAddressCity, 50)
                dr("Country") = StringLimit(contactItem.HomeAddressCountry, 25)
                dr("County") = StringLimit(contactItem.HomeAddressState, 25)
                dr("PostCode") = StringLimit(contactItem.HomeAddressPostalCode, 25)
            Else
                dr("Address1") = StringLimit(contactItem.BusinessAddressStreet, 100)
                dr("City") = StringLimit(contactItem.BusinessAddressCity, 50)
                dr("Country") = StringLimit(contactItem.BusinessAddressCountry, 25)
                dr("County") = StringLimit(contactItem.BusinessAddressState, 25)
                dr("PostCode") = StringLimit(contactItem.BusinessAddressPostalCode, 25)

                'Other Address
                If Not contactItem.otherAddress.ToString = "" Then
                    ar = dsData.Tables("Addresses").NewRow
                    ar(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
                    ar(1) = dr(0)
                    ar("Address1") = StringLimit(contactItem.OtherAddressStreet, 100)
                    ar("City") = StringLimit(contactItem.OtherAddressCity, 50)
                    ar("Postcode") = StringLimit(contactItem.OtherAddressPostalCode, 15)
                    ar("Country") = StringLimit(contactItem.OtherAddressCountry, 40)
                    ar("Department") = "Other"

                    ar.EndEdit()
                    dsData.Tables("Addresses").Rows.Add(ar)
                End If
                'Business Address
                ar = dsData.Tables("Addresses").NewRow
                ar(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
                ar(1) = dr(0)
                ar("Address1") = StringLimit(contactItem.BusinessAddressStreet, 100)
                ar("City") = StringLimit(contactItem.BusinessAddressCity, 50)
                ar("Postcode") = StringLimit(contactItem.BusinessAddressPostalCode, 15)
                ar("Country") = StringLimit(contactItem.BusinessAddressCountry, 40)
                ar("Department") = "Business"

                ar.EndEdit()
                dsData.Tables("Addresses").Rows.Add(ar)
                'Home Address
                If contactItem.HomeAddress.ToString <> "" Then
                    ar = dsData.Tables("Addresses").NewRow
                    ar(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
                    ar(1) = dr(0)
                    ar("Address1") = StringLimit(contactItem.HomeAddressStreet, 100)
                    ar("City") = StringLimit(contactItem.HomeAddressCity, 50)
                    ar("Postcode") = StringLimit(contactItem.HomeAddressPostalCode, 15)
                    ar("Country") = StringLimit(contactItem.HomeAddressCountry, 40)
                    ar("Department") = "Home"

                    ar.EndEdit()
                    dsData.Tables("Addresses").Rows.Add(ar)
                End If
            End If
            ' Client gives descriptor 1, Candidate 2 and Contact 0. Any other value, such as
            ' Contractor, leaves Descriptor and Type unset.
            Select Case dv("ContactType")
                Case "Client"
                    dr("Descriptor") = 1
                    dr("Type") = "Client"
                Case "Candidate"
                    dr("Descriptor") = 2
                    dr("Type") = "Candidate"
                Case "Contact"
                    dr("Descriptor") = 0
                    dr("Type") = "Contact"
            End Select

            dr("ContactSource") = "Outlook"
            dr("ContactStatus") = ""
            dr("KeySkill") = ""
            dr("Location") = ""

            dr.EndEdit()
            dsData.Tables("Contacts").Rows.Add(dr)

            ' A Candidates row keyed by the same contact key is added only when the contact row's
            ' second column holds 2.
            If dr(1) = 2 Then
                ar = dsData.Tables("Candidates").NewRow
                ar(0) = dr(0)
                ar(1) = 2
                ar("Placed") = False
                ar("CurrentSalary") = 0
                ' DateSalaryEntered is written only if the schema has that column, so both schemas
                ' load.
                If dsData.Tables("Candidates").Columns.Contains("DateSalaryEntered") Then
                    ar("DateSalaryEntered") = Date.Today.AddHours(12)
                End If
                ar("SalaryWanted") = 0
                ar("CurrentSalary") = 0
                ar("PositionWanted") = ""
                ar("SectorWanted") = ""
                ar.EndEdit()
                dsData.Tables("Candidates").Rows.Add(ar)
            End If
        Catch ex As SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Error in Contact Import " & ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Truncates to at most len characters: ("Director", 3) gives "Dir". An empty string or Nothing
    ''' compares equal to "" in VB, so it is returned unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str = "" Then Return str
        If str.Length <= len Then Return str
        Return str.Substring(0, len)
    End Function

    ''' <summary>
    ''' Returns False only when the user cancels. Yes saves through DataSource, and No drops the
    ''' pending changes. In every other case the handler is removed, the panels are closed and True
    ''' is returned, even after a shown error.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Dim d As DialogResult
        Try
            If dsData.HasChanges Then
                d = MessageBox.Show("Do you want to save the imported contacts to database ?", "Outlook Import", MessageBoxButtons.YesNoCancel)
                If d = Windows.Forms.DialogResult.Cancel Then Return False
                If d = Windows.Forms.DialogResult.Yes Then
                    DataSource.Save()
                End If
            End If
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            If Folders IsNot Nothing Then Folders.Close()
            If wiz IsNot Nothing Then wiz.Close()
            DataSource.Dispose()
        Catch ex As SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return True
    End Function

    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Right clicks are left to the context menu. Any other click selects just that row and
        ' toggles it.
        If e.Button <> MouseButtons.Right Then
            Try
                Dim rowIndex As Integer = DataGridView1.HitTest(e.X, e.Y).RowIndex
                If rowIndex < 0 Then Exit Sub
                DataGridView1.ClearSelection()
                DataGridView1.Rows(rowIndex).Selected = True
                ' Rows whose Transfer is DBNull are not toggled.
                If BindingSource1.Item(rowIndex)("Transfer") Is DBNull.Value Then Exit Sub
                'Cell click in existing selection -toggle
                If BindingSource1.Item(rowIndex)("Transfer") Then
                    BindingSource1.Item(rowIndex)("Transfer") = False
                    BindingSource1.Item(rowIndex)("Saveas") = ""
                    BindingSource1.Item(rowIndex)("ContactType") = ""
                Else
                    If bContacts Then
                        BindingSource1.Item(rowIndex)("Transfer") = True
                        iCurrentRow = rowIndex
                        ' ContactType is cleared and then set at once, so a newly ticked contact
                        ' always becomes "Contact".
                        BindingSource1.Item(rowIndex)("ContactType") = ""
                        If BindingSource1.Item(rowIndex)("ContactType") = "" Then BindingSource1.Item(rowIndex)("ContactType") = "Contact"
                    Else
                        Dim att As New CVAttachDetail(BindingSource1.Item(rowIndex))
                        att.ShowDialog()
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Context menu actions apply to every selected row, and EndEdit commits the edits to
    ''' dtEntries.
    ''' </summary>
    Private Sub ImportSelectedAsClientsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportSelectedAsClientsToolStripMenuItem.Click
        For Each d As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(d.Index)("ContactType") = "Client"
        Next
        BindingSource1.EndEdit()
    End Sub

    Private Sub ImportSelectedAsCandidatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportSelectedAsCandidatesToolStripMenuItem.Click
        For Each d As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(d.Index)("ContactType") = "Candidate"
        Next
        BindingSource1.EndEdit()
    End Sub

    Private Sub ShowWizardPanelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWizardPanelToolStripMenuItem.Click
        ' Adds the wizard to the docking manager again, so it can be shown after the user has
        ' closed it.
        Dim fline2 As Content = dockMan.Contents.Add(wiz, "Wizard", internalImages, 1)
        fline2.DisplaySize = New Size(200, 150)
        dockMan.AddContentWithState(fline2, State.DockRight)
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub DontImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DontImportToolStripMenuItem.Click
        For Each d As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(d.Index)("ContactType") = "Don't Import"
        Next
        BindingSource1.EndEdit()
    End Sub

    Private Sub SelectedToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToToolStripMenuItem.Click
        For Each d As DataGridViewRow In DataGridView1.SelectedRows
            ' Keeps each selected attachment's original file name as its save name.
            BindingSource1.Item(d.Index)("Saveas") = BindingSource1.Item(d.Index)("AttachmentName")
        Next
        BindingSource1.EndEdit()
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Try
            ' Opens the detail dialog for the first selected row only; any error from it is
            ' ignored.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim att As New CVAttachDetail(BindingSource1.Item(DataGridView1.SelectedRows(0).Index))
            att.ShowDialog()
            att.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DontImportSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DontImportSelectedToolStripMenuItem.Click
        For Each d As DataGridViewRow In DataGridView1.SelectedRows
            ' Sets every selected attachment row back to "Don't Import", so Import skips it.
            BindingSource1.Item(d.Index)("Saveas") = "Don't Import"
        Next
        BindingSource1.EndEdit()
    End Sub

    Private Sub SelectAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub
End Class
