' Hosts a WebBrowser in a form whose combo box serves either as an address list of sites or as a
' help-keyword index, plus menus that link the current page to a record's attachments or to the
' desktop. A URL passed to Page or ShowVideo before Load has finished is held in pageWaiting and
' replayed once Load sets ready, so callers can navigate right after construction. Callers set the
' record id, company site and careers page through the setter methods before the matching menu
' items use them. The attachment menus read and write the DataSet obtained from the
' BusinessComponent given to the constructor. CloseDown unhooks handlers, disposes the browser and
' toolbar, and closes the form.
Imports System
Imports System.Diagnostics
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports Microsoft.Win32
Public Class Browser

    ''' <summary>
    ''' True while the combo box holds help keywords (HelpList) and False after SitesList; it
    ''' decides how a selection or the Enter key is handled.
    ''' </summary>
    Private bHelp As Boolean = False

    Private bShowPullDown As Boolean = False

    ''' <summary>
    ''' Set by CompanyURL and opened by MenuItem4 only when it is not empty.
    ''' </summary>
    Dim sCompanySite As Object = ""
    Dim companyCareersPage As String = ""
    ''' <summary>
    ''' Record id set by ShowPullDown and used as the attachment lookup key; while it is empty,
    ''' MenuItem2 does nothing.
    ''' </summary>
    Dim sParentId As String = ""

    ''' <summary>
    ''' Stays Nothing with the parameterless constructor, so dsData is never filled and the
    ''' attachment menus fail inside their own Try blocks.
    ''' </summary>
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private ready As Boolean = False
    ''' <summary>
    ''' Only the most recent URL requested before Load is kept; an earlier one is overwritten.
    ''' </summary>
    Private pageWaiting As String = ""

    ''' <summary>
    ''' Data must be a BusinessComponent or the cast throws; registering lets the component close
    ''' this form.
    ''' </summary>
    Public Sub New(ByRef Data As Object)
        MyBase.New()
        InitializeComponent()
        DataSource = CType(Data, BusinessComponent)
        DataSource.RegisterForClose(Me)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        DataSource = Nothing
    End Sub

    Private Sub Browser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mode As Integer

        ' Picks the emulation value from the control's major version, e.g. version 10 gives 10001
        ' and anything below 8 gives 7000.
        Select Case WebBrowser1.Version.Major
            Case Is >= 11
                mode = 11001
            Case 10
                mode = 10001
            Case 9
                mode = 9999
            Case 8
                mode = 8888
            Case Else
                mode = 7000
        End Select
        Dim registryKey As RegistryKey = Nothing
        Try
            ' Uses the current user's hive, so no admin rights are needed; CreateSubKey opens the
            ' key or creates it if absent.
            registryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION", RegistryKeyPermissionCheck.ReadWriteSubTree)
            ' A value already present for this exe is never overwritten.
            If registryKey.GetValue(Process.GetCurrentProcess().ProcessName + ".exe") Is Nothing Then
                registryKey.SetValue(Process.GetCurrentProcess().ProcessName + ".exe", mode, RegistryValueKind.DWord)
            End If
        Catch ex As Exception
            ' Failure here is reported but not fatal; the browser still loads.
            MessageBox.Show("Error in browser version setup - please continue")
        Finally
            If registryKey IsNot Nothing Then registryKey.Close()
        End Try

        WebBrowser1.BackColor = SystemColors.Window
        WebBrowser1.ScriptErrorsSuppressed = True
        Randomize()
        ' The list fill, data fetch and ready flag run only while the combo box is empty.
        If ComboBox1.Items.Count = 0 Then
            SitesList()
            If DataSource IsNot Nothing Then dsData = DataSource.GetDataSet
            ready = True
            ' Replays a navigation requested before the form was ready.
            If pageWaiting <> "" Then
                Page(pageWaiting)
                pageWaiting = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handlers are removed before disposal so no click reaches a disposed control; any exception
    ''' is shown and the form may stay open.
    ''' </summary>
    Public Sub CloseDown()
        Try

            RemoveHandler MenuItem1.Click, AddressOf MenuItem1_Click
            RemoveHandler MenuItem2.Click, AddressOf MenuItem2_Click
            RemoveHandler MenuItem4.Click, AddressOf MenuItem4_Click
            RemoveHandler ToolStripButton4.Click, AddressOf ToolStripButton4_Click_1
            RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
            RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
            RemoveHandler ToolStripButton3.Click, AddressOf ToolStripButton3_Click

            If Not (WebBrowser1 Is Nothing) Then
                If Not WebBrowser1.IsDisposed Then WebBrowser1.Dispose()
                WebBrowser1 = Nothing
            End If
            WebBrowser1 = Nothing

            If Not (ToolStrip1 Is Nothing) Then ToolStrip1.Dispose()
            ToolStrip1 = Nothing

            DataSource = Nothing
            Me.Close()
        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Three fixed entries always come first, then the stored sites in order; this also switches
    ''' the box back to site mode.
    ''' </summary>
    Public Sub SitesList()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add(sMyDocs)
        ComboBox1.Items.Add(sNewCVs)
        ComboBox1.Items.Add(sCVDB)
        If alWebSites.Count <> 0 Then
            Dim myEnumerator As IEnumerator = alWebSites.GetEnumerator()
            While myEnumerator.MoveNext()
                Dim s As String = CStr(myEnumerator.Current)
                ComboBox1.Items.Add(s)
            End While
        End If
        bHelp = False
    End Sub

    ''' <summary>
    ''' Each item's index equals its row index in dtHelpIndex, which SelectedIndexChanged relies on
    ''' to find the file name.
    ''' </summary>
    Public Sub HelpList()
        ComboBox1.Items.Clear()
        Dim myEnumerator As IEnumerator = dtHelpIndex.Rows.GetEnumerator()
        While myEnumerator.MoveNext()
            Dim row As DataRow = CType(myEnumerator.Current, DataRow)
            ComboBox1.Items.Add(row.Item("Keyword"))
        End While
        bHelp = True
        ComboBox1.ForeColor = Color.Blue
    End Sub

    ''' <summary>Navigates the web browser to the specified URL. If the URL contains 'linkedin' and 'uk.' and the LinkedInUrlChange setting is true, replaces 'uk.' with 'www.'</summary>
    ''' <param name="url">The URL to navigate to.</param>
    Public Sub Page(ByVal url As String)
        Try
            ' Change all "uk." in LinkedIn-links to "www."
            If url.ToLower.Contains("linkedin") And url.ToLower.Contains("uk.") Then
                If CType(RSObjectModel.Application.Settings, Settings).LinkedInUrlChange = True Then
                    url = url.Replace("uk.", "www.")
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Stops the current load so the new request is not queued behind it.
            If WebBrowser1.IsBusy Then
                WebBrowser1.Stop()
            End If
            If ready Then
                WebBrowser1.Navigate(url, False)
            Else
                pageWaiting = url
            End If
            ' The box shows the requested URL even when navigation is deferred.
            ComboBox1.Text = url
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Navigates with newWindow set to True; unlike Page it has no LinkedIn rewrite or wait cursor,
    ''' and errors are ignored.
    ''' </summary>
    Public Sub ShowVideo(ByVal url As String)
        If WebBrowser1.IsBusy Then
            WebBrowser1.Stop()
        End If
        Try
            If ready Then
                WebBrowser1.Navigate(url, True)
            Else
                Me.pageWaiting = url

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Try
            ' Enter navigates to the typed text directly, bypassing Page's ready check; in site
            ' mode, a new address is added to alWebSites and the list, with duplicates skipped by
            ' Contains.
            If e.KeyCode = Keys.Enter Then
                WebBrowser1.Navigate(ComboBox1.Text, False)
                If Not bHelp Then
                    If Not alWebSites.Contains(ComboBox1.Text) Then
                        alWebSites.Add(ComboBox1.Text)
                        ComboBox1.Items.Add(ComboBox1.Text)
                    End If
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            If bHelp Then
                ' In help mode the selected index picks the matching dtHelpIndex row and its
                ' Filename is opened.
                Dim row As DataRow = dtHelpIndex.Rows(ComboBox1.SelectedIndex)
                WebBrowser1.Navigate(row.Item("Filename"), False)
            Else
                WebBrowser1.Navigate(ComboBox1.Text, False)
            End If
        Catch

        End Try
    End Sub

    Public Sub ShowPullDown(ByVal Ref As String)
        sParentId = Ref
    End Sub

    Public Sub CompanyURL(ByVal url As String)
        sCompanySite = url
    End Sub

    Public Sub CompanyCareers(url As String)
        companyCareersPage = url
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim row As DataRow
        Try
            ' Finds the attachment of type 13 for the record; quotes are doubled for the Select
            ' filter, e.g. O'Neil becomes O''Neil, and with no match the method returns quietly.
            Dim rows = dsData.Tables("Attachments").Select(String.Format("Id = '{0}' AND AttachmentType = 13", Replace(sParentId, "'", "''")))
            If rows.Length = 0 Then Exit Sub
            row = rows(0)

            WebBrowser1.Navigate(row.Item("Ref"), False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current URL as the record's type-13 attachment, updating the first match or
    ''' building a new row from GetNewAttachment.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            Dim row As DataRow
            If sParentId = "" Then Exit Sub

            Dim rows() = dsData.Tables("Attachments").Select(String.Format("Id = '{0}' AND AttachmentType = 13", Replace(sParentId, "'", "''")))
            ' Any nonzero count converts to True, so the first match is updated in place.
            If rows.Length Then
                row = rows(0)
                row.Item("Ref") = WebBrowser1.Url
            Else
                row = DataSource.GetNewAttachment
                row.Item("Id") = sParentId
                row.Item("Type") = 0
                row.Item("AttachmentType") = 13
                row.Item("Ref") = WebBrowser1.Url
                row.Item("Text") = ""
                ' EndEdit commits the new row's field values.
                row.EndEdit()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If sCompanySite <> "" Then
            Try
                Page(CStr(sCompanySite))
            Catch
            End Try
        End If
    End Sub

    Private Sub Browser_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ComboBox1.DragEnter
        ' Any drag over the combo box is accepted; DragDrop decides what to do with it.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' A file drop opens the first file; comma-separated data uses its second field as the source
    ''' for FileServer.ToTempFile.
    ''' </summary>
    Private Sub Browser_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ComboBox1.DragDrop
        Dim dragData As DataObject = CType(e.Data, DataObject)
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim documents() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
                Page(documents(0))
            ElseIf dragData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim documents() As String = CType(dragData.GetData(DataFormats.CommaSeparatedValue, False).split(","), String())
                Dim tempFile = FileServer.ToTempFile(documents(1))
                ' When no temp file is produced, nothing is opened.
                If tempFile Is Nothing Then
                    Exit Sub
                End If

                ' The temp file is put on the component's delete list before it is shown.
                DataSource.AddToDeleteList(tempFile)
                Page(tempFile)
            End If

        Catch ex As Exception
            MessageBox.Show("Browser " & ex.ToString)

        End Try
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        SaveToDeskTop(11)
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        SaveToDeskTop(9)
    End Sub

    ''' <summary>
    ''' Adds a dtDeskTop row pointing at the current URL, keyed by a fresh string key from the
    ''' factory and tagged with the caller's type number.
    ''' </summary>
    Private Sub SaveToDeskTop(ByVal Type As Integer)

        Try
            Dim Row As DataRow = dtDeskTop.NewRow
            Row.Item(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey()
            Row.Item("UserName") = sLogInName
            Row.Item("DeskTopType") = Type
            Row.Item("Ref") = WebBrowser1.Url
            Row.Item("Folder") = ""
            Row.Item("Filename") = ""
            Row.Item("Text") = ""
            Row.Item("UserId") = userId

            Dim p As Point
            ' Uses a free slot from the desktop form when it exists, otherwise the fixed point
            ' (30, 100).
            If Not frmDeskTop Is Nothing Then
                p = frmDeskTop.GetFreeSlot(sLogInName)
            Else
                p = New Point(30, 100)
            End If
            Row.Item("XCoord") = p.X
            Row.Item("YCoord") = p.Y

            dtDeskTop.Rows.Add(Row)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With no record id, the three record-related menu items are disabled; nothing here enables
    ''' them again.
    ''' </summary>
    Private Sub ButtonCommand5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'IF allocated, then show the various links, else just browse
        If sParentId = "" Then
            MenuItem1.Enabled = False
            MenuItem2.Enabled = False
            MenuItem4.Enabled = False
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            WebBrowser1.GoBack()
        Catch
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Try
            WebBrowser1.GoForward()
        Catch
        End Try
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'Show file Browser
        OpenFileDialog1.InitialDirectory = sMyDocs
        OpenFileDialog1.Filter = "doc files (*.doc)|*.doc|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects "All files".
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select a Word, Excel or Web Page file"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Page(OpenFileDialog1.FileName)
        End If
        ' The dialog is disposed after each use.
        OpenFileDialog1.Dispose()
    End Sub

    Private Sub ToolStripButton4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Opens the context menu at a fixed offset within the toolbar.
        ContextMenu1.Show(ToolStrip1, New Point(200, 10))
    End Sub

    ''' <summary>
    ''' Raised by MenuItem9 with the current page's URL so a listener can store it as the careers
    ''' page.
    ''' </summary>
    Public Event CompanyCareersURL(url As String)

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        ' No page loaded means no event is raised.
        If WebBrowser1.Url Is Nothing Then Exit Sub
        RaiseEvent CompanyCareersURL(WebBrowser1.Url.ToString)
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Only opens the careers page once CompanyCareers has set a non-empty value.
        If Not String.IsNullOrEmpty(companyCareersPage) Then
            Try
                Page(companyCareersPage)
            Catch
            End Try
        End If
    End Sub
End Class
