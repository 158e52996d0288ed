' Hosts a menu-table editor inside a docking manager: a tree panel and an edit panel docked left,
' a dataset grid docked right but hidden, and a rich text box loaded from a help document as the
' centre control. On load it creates the controller and registers it as the active document's data
' object. It then applies the UI style, builds the panels, stops the diary clock and subscribes to
' controller and application events. Controller events retitle the edit panel, reveal the grid for
' permitted users, or cascade-delete a sector's rows. CloseQuery decides whether the form may
' close, filling nulls and offering to save pending dataset changes, and CloseDown unsubscribes,
' tears down every panel and restarts the clock.
Imports Crownwood
Public Class MenusMain
    Private MenusController1 As MenusController
    Private MenusTree1 As MenusTree
    Private editPanel As MenusData
    ''' <summary>
    ''' Created in the field initializer with the IDE2005 style, so it already exists when Load
    ''' calls Style and SetPanels.
    ''' </summary>
    Private WithEvents DockManager As New Crownwood.DotNetMagic.Docking.DockingManager(Me, Crownwood.DotNetMagic.Common.VisualStyle.IDE2005)
    Private wc As Crownwood.DotNetMagic.Docking.WindowContent
    Private edit As Crownwood.DotNetMagic.Docking.Content
    Private wc1 As Crownwood.DotNetMagic.Docking.WindowContent = Nothing
    Private wc2 As Crownwood.DotNetMagic.Docking.WindowContent = Nothing
    Private dd As Crownwood.DotNetMagic.Docking.Content = Nothing
    Private service As Crownwood.DotNetMagic.Docking.Content = Nothing
    Private DataGrid1 As New DataGrid()

    Private Sub MenusMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MenusController1 = New MenusController()
        RSObjectModel.Application.ActiveDocument.DataObject = MenusController1

        ' With no style set, the IDE2005 style from the field initializer stays in effect.
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        SetPanels()

        Dim programfolder As String
        ' The folder value is joined with no separator, so the path relies on programFolder ending
        ' in a backslash; if the file is absent the text box stays empty.
        programfolder = RRdata.programFolder + "EVRORO\RSClient"
        programfolder += "\Docs\Menu Tables.rtf"
        If IO.File.Exists(programfolder) Then RichTextBox1.LoadFile(programfolder)

        ' The clock stays stopped while the form is open; the Finally block in CloseDown starts it
        ' again.
        RRdata.DiaryData.StopClock()
        If RRdata.UserActivityRecording Then
            RRdata.ActivityObject.CreateUserActivity(9, 3, "")
        End If

        ' Handlers are added after SetPanels so that edit and dd already exist when an event
        ' arrives; CloseDown removes these same six.
        AddHandler MenusController1.OnMenuSelected, AddressOf Me.MenuSelected
        AddHandler MenusController1.OnSectorSelected, AddressOf Me.SectorSelected
        AddHandler MenusController1.OnHeaderNodeSelected, AddressOf Me.HeaderNodeSelected
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
        AddHandler MenusController1.OnShowDataset, AddressOf Me.ShowDataset
        AddHandler MenusController1.OnDeleteSector, AddressOf Me.DeleteSector
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' Matches by prefix in order, so "O" is tested first: "Office2007Silver" starts with "O" and
    ''' maps to Plain, while "Silver" maps to Office2007Silver. Any other text falls back to
    ''' IDE2005.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            DockManager.Style = Crownwood.DotNetMagic.Common.VisualStyle.Plain
        ElseIf Style.StartsWith("ID") Then
            DockManager.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
        ElseIf Style.StartsWith("Sil") Then
            DockManager.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Silver
        ElseIf Style.StartsWith("Bla") Then
            DockManager.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Black
        Else
            DockManager.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
        End If

    End Sub

    Private Sub SetPanels()
        ' RichTextBox1 becomes the centre area that the docked panels surround.
        DockManager.InnerControl = RichTextBox1
        DockManager.AutoResize = False

        MenusTree1 = New MenusTree()
        service = DockManager.Contents.Add(MenusTree1, "Menu Tables")
        service.DisplaySize = New Size(280, 150)
        service.CloseButton = False
        service.HideButton = False
        ' Close and hide buttons are off and CloseOnHide is false, so the user cannot remove the
        ' panel. The returned window content is kept so CloseDown can dispose it.
        wc = DockManager.AddContentWithState(service, Crownwood.DotNetMagic.Docking.State.DockLeft)
        service.CloseOnHide = False


        editPanel = New MenusData()
        edit = DockManager.Contents.Add(editPanel, "Menu Edit")
        edit.DisplaySize = New Size(200, 200)
        edit.HideButton = False
        edit.CloseButton = False
        edit.CloseOnHide = False
        wc1 = DockManager.AddContentWithState(edit, Crownwood.DotNetMagic.Docking.State.DockLeft)

        DataGrid1.ReadOnly = False
        DataGrid1.BorderStyle = BorderStyle.None
        DataGrid1.CaptionBackColor = Color.White
        DataGrid1.CaptionForeColor = Color.Black
        DataGrid1.BackColor = System.Drawing.SystemColors.Window
        DataGrid1.BackgroundColor = System.Drawing.SystemColors.Window
        DataGrid1.Dock = DockStyle.Fill

        dd = DockManager.Contents.Add(DataGrid1, "Dataset")
        dd.DisplaySize = New Size(200, 200)
        dd.HideButton = False
        dd.CloseOnHide = False
        dd.CloseButton = False
        ' The grid is docked and then hidden at once; ShowDataset reveals it on request.
        wc2 = DockManager.AddContentWithState(dd, Crownwood.DotNetMagic.Docking.State.DockRight)
        DockManager.HideContent(dd)
        DataGrid1.DataSource = RRdata.dsDataSet1
    End Sub

    ''' <summary>
    ''' Cascade delete keyed by sector name. No matching row means nothing happens. Otherwise the
    ''' sector row goes first, then every JobTitles, Segments and Skills row whose SectorId equals
    ''' that sector's first column.
    ''' </summary>
    Private Sub DeleteSector(ByVal sector As String)
        Dim sectors = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Sectors"))
        ' Single quotes are doubled for the RowFilter literal, e.g. O'Neil becomes 'O''Neil'.
        sectors.RowFilter = "Sector = '" & Replace(sector, "'", "''") & "'"
        If sectors.Count = 0 Then
        Else
            ' The id is read from column 0 before Delete, because a deleted row's current values
            ' can no longer be read.
            Dim id As String = sectors(0)(0)
            sectors(0).Delete()
            sectors.Dispose()

            ' The id is placed between quotes without escaping, so SectorId is compared as a
            ' string literal.
            Dim rowfilter = "SectorId = '" & id & "'"
            Dim jobtitles = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("JobTitles"))
            jobtitles.RowFilter = rowfilter
            ' Always deletes index 0 until the view is empty: deleted rows drop out of the
            ' filtered view, so stepping an index forward would skip rows.
            While jobtitles.Count > 0
                jobtitles(0).Delete()
            End While
            jobtitles.Dispose()
            Dim segments = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Segments"))
            segments.RowFilter = rowfilter
            While segments.Count > 0
                segments(0).Delete()
            End While
            segments.Dispose()
            Dim skills = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Skills"))
            skills.RowFilter = rowfilter
            While skills.Count > 0
                skills(0).Delete()
            End While
            skills.Dispose()
        End If
    End Sub

    Private Sub MenuSelected(ByVal parentname As String, ByVal name As String, ByVal Id As Integer)
        ' Titles the edit panel with a path, e.g. parent "Main" and name "Jobs" gives "Main/Jobs".
        edit.FullTitle = parentname & "/" & name
    End Sub
    Private Sub SectorSelected(ByVal sector As String, ByVal item As String, ByVal Id As Integer)
        edit.FullTitle = sector & "/" & item
    End Sub
    Private Sub HeaderNodeSelected(ByVal name As String, ByVal Id As Integer)
    End Sub
    Private Sub ShowDataset()
        ' The user record's AllowMenuAccess field is treated as a Boolean; only a true value shows
        ' the grid.
        If CType(RSObjectModel.Application.Factory, Factory).GetUserRecord()("AllowMenuAccess") Then DockManager.ShowContent(dd)
    End Sub
    ''' <summary>
    ''' Returns True once the form has been closed down and False when the user cancels. If an
    ''' exception is caught, the message is shown and the function returns the default False.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            ' Pending edits in the panel are committed first so that HasChanges includes them.
            editPanel.EndEdits()
            ' The style handler is detached up front and attached again only on Cancel, when the
            ' form stays open.
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
            If Not RRdata.dsDataSet1.HasChanges Then
                CloseDown()
                Return True
            End If
            ' For six tables, nulls are replaced in non-deleted rows: Boolean becomes False,
            ' String "", Integer 0; other column types keep their nulls. Deleted rows are skipped
            ' because their values cannot be read.
            For Each tableName As String In {"Skills", "Types", "Locations", "Sectors", "Segments", "SkillAliases"}
                For Each srow As DataRow In RRdata.dsDataSet1.Tables(tableName).Rows
                    If srow.RowState = DataRowState.Deleted Then
                    Else
                        For Each c As DataColumn In srow.Table.Columns
                            If c.DataType Is GetType(Boolean) Then
                                If srow.IsNull(c.ColumnName) Then srow(c.ColumnName) = False
                            ElseIf c.DataType Is GetType(String) Then
                                If srow.IsNull(c.ColumnName) Then srow(c.ColumnName) = ""
                            ElseIf c.DataType Is GetType(Integer) Then
                                If srow.IsNull(c.ColumnName) Then srow(c.ColumnName) = 0
                            End If
                            srow.EndEdit()
                        Next
                    End If
                Next
            Next
            If RRdata.dsDataSet1.HasChanges Then
                ' Yes writes the tables, then signals the menu update and closes. No closes
                ' without saving. Cancel keeps the form open.
                Select Case MessageBox.Show("Do you want to save changes ?", "Recruit Studio Database Setup", MessageBoxButtons.YesNoCancel)
                    Case DialogResult.Yes
                        RRdata.DiaryData.UpdateTables(True)
                        RRdata.DataSave.MenusUpdated()
                        CloseDown()
                        Return True
                    Case DialogResult.No
                        CloseDown()
                        Return True
                    Case DialogResult.Cancel
                        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
                        Return False
                End Select
            Else
                ' When nothing changed, the menu update is still signalled but no tables are
                ' written.
                RRdata.DataSave.MenusUpdated()

                CloseDown()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Unsubscribes first so no event reaches a disposed panel. It then removes the contents,
    ''' releases the grid binding, closes the child objects and disposes the window contents before
    ''' the manager itself. Removing the already detached style handler again has no effect.
    ''' </summary>
    Private Sub CloseDown()
        Try
            RemoveHandler MenusController1.OnMenuSelected, AddressOf Me.MenuSelected
            RemoveHandler MenusController1.OnSectorSelected, AddressOf Me.SectorSelected
            RemoveHandler MenusController1.OnHeaderNodeSelected, AddressOf Me.HeaderNodeSelected
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
            RemoveHandler MenusController1.OnShowDataset, AddressOf Me.ShowDataset
            RemoveHandler MenusController1.OnDeleteSector, AddressOf Me.DeleteSector
            RichTextBox1.Dispose()
            DockManager.Contents.Remove(edit)
            DockManager.Contents.Remove(service)
            DataGrid1.DataSource = Nothing
            DockManager.Contents.Remove(dd)

            MenusTree1.CloseDown()
            MenusTree1 = Nothing
            editPanel.CloseDown()
            editPanel = Nothing
            MenusController1.CloseDown()
            MenusController1 = Nothing

            service.Control = Nothing
            service = Nothing
            edit.Control = Nothing
            edit = Nothing
            dd.Control = Nothing
            dd = Nothing

            wc.Dispose()
            wc = Nothing
            wc1.Dispose()
            wc1 = Nothing
            wc2.Dispose()
            wc2 = Nothing

            DockManager.Dispose()
            DockManager = Nothing

            Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs even if teardown throws, so the clock stopped in Load always restarts.
            RRdata.DiaryData.StartClock()
        End Try
    End Sub

End Class
