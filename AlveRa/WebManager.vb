' Keeps the vacancy list on a web site in step with the local system. It pulls the site's
' vacancies through a web service into a local table, lets the user add, edit and delete rows, and
' sends only the changed rows back. At load the form reads the Services custom table: it connects
' at once when exactly one entry of type 5 exists, or offers a drop-down when there are several.
' The grid shows a DataView over one DataTable held in a DataSet, and that DataSet's change
' tracking decides what is sent and when the user is warned before an overwrite. Vacancies are
' added by dragging them in, which copies fields from the shared main dataset and opens the entry
' dialog on the new row.
Imports System.IO
Imports System.ComponentModel
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Common

''' <summary>
''' Form that hosts the vacancies grid and a panel docked above it. The grid is handed to the
''' docking manager as its inner control, so docked content is arranged around it.
''' </summary>
Public Class WebManager
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    ''' <summary>
    ''' Created at load with the form as host. Style swaps its visual style when the application's
    ''' UI style changes.
    ''' </summary>
    Protected DockPanel As DockingManager
    Private wc As WindowContent
    Private wc1 As WindowContent
    Private wc2 As WindowContent
    Private wiz As Content
    Private WebWiz As WebManagerPanel
    ''' <summary>
    ''' The single table behind the grid. Its name must match the table style's MappingName in
    ''' TableGrid, or the grid ignores the column layout.
    ''' </summary>
    Private dtWebVacancies As New DataTable("VacanciesList")
    ''' <summary>
    ''' Owns dtWebVacancies once CreateTable runs. HasChanges, GetChanges and AcceptChanges on this
    ''' set drive every prompt and every upload.
    ''' </summary>
    Private dsWebDataSet As New DataSet("VacanciesDS")
    ''' <summary>
    ''' Grid binding over dtWebVacancies. Rows added with AddNew appear at its end because no sort
    ''' is set.
    ''' </summary>
    Private dvWebList As New DataView(dtWebVacancies)
    Private WebService As WebSiteVacancies.Service1
    Private dvServices As DataView
    ''' <summary>
    ''' Width per grid column, in the same order as the column styles TableGrid adds. A 0 means the
    ''' column shares the space left over; DataGrid1_Resize reads it by position.
    ''' </summary>
    Private alConWidth As New ArrayList
    Private iGridRow As Integer
    Private iCurrentClick As Integer = -1
    ''' <summary>
    ''' Read from the chosen Services row and passed with every upload in SendToSite.
    ''' </summary>
    Private sPassWord As String = ""
    ''' <summary>
    ''' Set by GetFromSite when the user refuses to overwrite pending edits, so a caller can skip
    ''' AcceptChanges and keep those edits pending.
    ''' </summary>
    Private bGetDeclined As Boolean = False
    ''' <summary>
    ''' Shared business component. Drag and drop reads vacancies through it, and Closing saves and
    ''' disposes it.
    ''' </summary>
    Public DataSource As New BusinessComponent
    Public dsData As DataSet 'the main dataset of the system
#End Region

#Region "Form Load and Initialisation"
    Private Sub WebManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Seeds the random generator that DataGrid1_DragDrop later uses for new keys.
        Randomize()
        DockPanel = New DockingManager(Me, VisualStyle.IDE)
        ' Must come before SetForm, because the docked panel is laid out around this inner
        ' control.
        DockPanel.InnerControl = DataGrid1
        SetForm()

        dsData = DataSource.GetDataSet 'This has to be the same dataset as VacancyUserControl

        ' Builds the table and adds it to the DataSet before the view and grid are used, so the
        ' grid binds to a table that already has its columns.
        CreateTable()

        ' Shows added and unchanged rows and hides rows marked deleted, so the grid and the entry
        ' counts drop a row as soon as it is deleted.
        dvWebList.RowStateFilter = DataViewRowState.CurrentRows

        DataGrid1.DataSource = dvWebList
        TableGrid()
        Style(RSObjectModel.Application.UIStyle)

        Try
            dvServices = New DataView(RSObjectModel.Application.CustomTables.Tables("Services"))
            dvServices.RowFilter = "ServiceType = 5"

            ' Counts Services rows of type 5. Zero closes the form, one connects straight away,
            ' and more builds one drop-down entry per service for OnClickServiceName.
            Select Case dvServices.Count
                Case 0
                    MessageBox.Show("There is no reference to the web service available - form will close")
                    RSObjectModel.Application.ActiveTab.Close()
                    Me.Close()
                Case 1
                    ToolStripDropDownButton1.Visible = False ' we connect directly with no choice
                    Dim url As String = dvServices(0)("ConnectionString").ToString ' only one so the 0 item is the one we want
                    sPassWord = dvServices(0)("Password").ToString
                    WebService = New WebSiteVacancies.Service1
                    WebService.Url = url

                    GetFromSite()
                    ' Marks the downloaded rows as unchanged, so only the user's later edits count
                    ' as changes to send.
                    dsWebDataSet.AcceptChanges()
                Case Is > 1
                    ToolStripDropDownButton1.DropDownItems.Clear()
                    For Each drv As DataRowView In dvServices
                        ToolStripDropDownButton1.DropDownItems.Add(drv("ServiceName").ToString, My.Resources.PublishToWebHS, AddressOf OnClickServiceName)
                    Next
            End Select

        Catch ex As Exception
            MessageBox.Show("Web Service for Vacancies not available ")
            RSObjectModel.Application.ActiveTab.Close()
            Me.Close()
            Return
        End Try

        AddHandler DataGrid1.Resize, AddressOf DataGrid1_Resize
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        ' Sizes the columns once now, since no Resize event has fired yet for the current width.
        DataGrid1_Resize(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Runs when a service is picked from the drop-down. It narrows the view to that name, escaping
    ''' quotes for the filter (a name A'B becomes 'A''B'), and connects with that row's URL and
    ''' password.
    ''' </summary>
    Private Sub OnClickServiceName(ByVal sender As Object, ByVal e As System.EventArgs)
        dvServices.RowFilter = String.Format("ServiceType = 5 AND ServiceName = '{0}'", sender.text.ToString.Replace("'", "''"))
        If dvServices.Count = 0 Then
            MessageBox.Show("Service not found")
            Return
        End If
        Dim url As String = dvServices(0)("ConnectionString").ToString ' only one so the 0 item is the one we want
        sPassWord = dvServices(0)("Password").ToString
        WebService = New WebSiteVacancies.Service1
        WebService.Url = url

        GetFromSite()
        ' If the user refused the overwrite, no download took place, and skipping AcceptChanges
        ' keeps their pending edits marked for upload.
        If Not bGetDeclined Then dsWebDataSet.AcceptChanges()
        ' Greys out the drop-down after one pick, so the service is chosen once per form.
        ToolStripDropDownButton1.Enabled = False

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub 'OnUIStyleSelected

    ''' <summary>
    ''' Matches the style name by its leading letters. A name matching none of the four prefixes
    ''' leaves the current docking style as it is.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then 'Office (Filler)
            DockPanel.Style = VisualStyle.Office2003
        ElseIf Style.StartsWith("ID") Then 'VS.NET
            DockPanel.Style = VisualStyle.IDE2005
        ElseIf Style.StartsWith("Si") Then
            DockPanel.Style = VisualStyle.Office2007Silver
        ElseIf Style.StartsWith("Bl") Then
            DockPanel.Style = VisualStyle.Office2007Blue
        End If
    End Sub 'Style

    ''' <summary>
    ''' Replaces the local list with every vacancy on the site. It asks first when there are unsent
    ''' edits and records a refusal in bGetDeclined. The Finally block always rebinds the grid and
    ''' restores the cursor, even when the service call throws.
    ''' </summary>
    Private Sub GetFromSite()

        bGetDeclined = False
        If dsWebDataSet.HasChanges Then
            If MessageBox.Show("If you get vacancies from web site you will overwrite any changes you have made - Continue ?", "Input from Web", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                bGetDeclined = True
                Exit Sub
            End If
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Clears before asking the count, so with zero vacancies on the site the list ends
            ' empty rather than keeping old rows.
            dsWebDataSet.Clear()
            If WebService.CountAll() = 0 Then
                MessageBox.Show("There are no vacancies on web site")
            Else
                ' Unbound while rows come, as Mono's grid moves to a first row before it has it and
                ' is then stuck on its first row (the entry dialog opened only on that row).
                DataGrid1.DataSource = Nothing
                ' Merge fills the local table from the returned set. Rows arrive in the Added
                ' state, which is why callers accept changes afterwards.
                dsWebDataSet.Merge(WebService.GetAllVacancies)
                DataGrid1.CaptionText = (dvWebList.Count.ToString + " Entries")
            End If
        Catch ex As Exception
            MessageBox.Show("Web Service for Vacancies not available " + ex.ToString)
        Finally
            DataGrid1.DataSource = dvWebList
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Uploads only the added, modified and deleted rows from GetChanges, together with the
    ''' password. Nothing happens unless there are changes and the user confirms.
    ''' </summary>
    Private Sub SendToSite()
        If dsWebDataSet.HasChanges Then
            Dim dschanges As DataSet = dsWebDataSet.GetChanges
            Dim present As String = ""
            If MessageBox.Show("Send changes to the web site - Continue ?", "Send to Web", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Try
                Cursor.Current = Cursors.WaitCursor
                present = WebService.UpDate(dschanges, sPassWord)
                ' Runs only after UpDate returns without throwing. On an error the rows stay
                ' pending, so a later send or SaveOnClose tries them again.
                dsWebDataSet.AcceptChanges()
                MessageBox.Show("Web Site " + present)

            Catch
                MessageBox.Show("Error - WebManager/SendToSite" + present)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gathers the selected rows first and deletes them afterwards, because deleting inside the
    ''' index loop would shift later rows in the view and skip some.
    ''' </summary>
    Private Sub DeleteItem()
        Try
            Dim alRows As New ArrayList
            If dvWebList.Count = 0 Then Exit Sub
            For i As Integer = 0 To dvWebList.Count - 1
                If DataGrid1.IsSelected(i) Then
                    alRows.Add(dvWebList(i).Row)
                End If
            Next
            If MessageBox.Show("Are you sure you want to remove the selected entries ?", "Remove Entries", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                For Each drv As DataRow In alRows
                    ' Rows that came from the site are only marked Deleted, so GetChanges still
                    ' carries the deletion to the site. A row added locally and never sent is
                    ' removed outright.
                    drv.Delete()
                Next
                DataGrid1.CaptionText = (dvWebList.Count.ToString + " Entries")
            End If
            iCurrentClick = -1 ' reset from key ToolStripButton3

        Catch ex As Exception
            MessageBox.Show("Error - WebManager/DeleteItem " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the panel shown above the grid, docked to the top at 200 by 130. With CloseOnHide
    ''' off, hiding the panel keeps the content, so it can be shown again.
    ''' </summary>
    Private Sub SetForm()

        DockPanel.AutoResize = False
        WebWiz = New WebManagerPanel
        wiz = DockPanel.Contents.Add(WebWiz, "Web Vacancies", ImageList1, 0)
        wiz.DisplaySize = New Size(200, 130)
        wiz.HideButton = False
        wiz.CloseOnHide = False
        wc = DockPanel.AddContentWithState(wiz, State.DockTop)

    End Sub

    ''' <summary>
    ''' Defines the local schema: JobNumber first, then an Int32 Key used as primary key, then
    ''' nullable detail fields. Code elsewhere reaches JobNumber by index 0, so that column must
    ''' stay first.
    ''' </summary>
    Private Sub CreateTable()

        Dim dtColumn As DataColumn

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "JobNumber"
        dtWebVacancies.Columns.Add(dtColumn)
        'Create PrimaryKey column
        ' Create column Key.
        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.Int32")
        dtColumn.ColumnName = "Key"
        dtWebVacancies.Columns.Add(dtColumn)
        ' Make the Key column the primary key column.
        Dim PrimaryKeyColumns(1) As DataColumn
        PrimaryKeyColumns(0) = dtWebVacancies.Columns("Key")
        dtWebVacancies.PrimaryKey = PrimaryKeyColumns

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Company"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.DateTime")
        dtColumn.ColumnName = "DatePosted"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.DateTime")
        dtColumn.ColumnName = "ExpiryDate"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "UserName"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Consultant"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.Boolean")
        dtColumn.ColumnName = "ShowVacancy"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "VacancyText"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Comments"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "TelForContact"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Email"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "JobTitle"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Sector"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Salary"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "JobType"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Location"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "Salary1"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.String")
        dtColumn.ColumnName = "County"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dtColumn = New DataColumn
        dtColumn.DataType = System.Type.GetType("System.Boolean")
        dtColumn.ColumnName = "Priority"
        dtColumn.AllowDBNull = True
        dtWebVacancies.Columns.Add(dtColumn)

        dsWebDataSet.Tables.Add(dtWebVacancies)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's single read-only table style. It records each column's fixed width, or 0
    ''' for a flexible one, in alConWidth in the same order the styles are added.
    ''' </summary>
    Private Sub TableGrid()
        Dim iWidth As Integer
        Try
            Dim iParentWidth As Integer = Me.Parent.Width
            ' The part of the parent's width beyond 485 split four ways, for example a parent 885
            ' wide gives 100, and one less with more than 35 rows. DataGrid1_Resize later
            ' overrides this column because its alConWidth entry is 0.
            iWidth = ((iParentWidth - 485) / 4)
            If dtWebVacancies.Rows.Count > 35 Then iWidth -= 1
        Catch ex As Exception 'ignore mishap when the form is closing
        End Try
        alConWidth.Clear()
        DataGrid1.TableStyles.Clear()
        Dim Ts1 As New DataGridTableStyle()
        Ts1.MappingName = "VacanciesList"
        Dim TextCol As New DataGridTextBoxColumn
        Dim boolCol As New DataGridBoolColumn

        boolCol.HeaderText = "Display"
        boolCol.MappingName = "ShowVacancy"
        boolCol.Alignment = HorizontalAlignment.Center
        ' Shows a null ShowVacancy as unticked rather than as the grid's null state.
        boolCol.NullValue = False
        boolCol.Width = 60
        Ts1.GridColumnStyles.Add(boolCol)
        alConWidth.Add(60)
        Dim Col1 As New DataGridTextBoxColumn
        Col1.HeaderText = "Job Number"
        Col1.MappingName = "JobNumber"
        Col1.Width = 80
        Col1.NullText = ""
        Ts1.GridColumnStyles.Add(Col1)
        alConWidth.Add(80)
        Dim Col2 As New DataGridTextBoxColumn
        Col2.HeaderText = "Company"
        Col2.MappingName = "Company"
        Col2.Width = 100
        Col2.NullText = ""
        Ts1.GridColumnStyles.Add(Col2)
        ' Company, JobTitle, Sector and Job Type are stored as 0, so their widths set here only
        ' last until the next resize shares out the free space.
        alConWidth.Add(0)
        Dim Col3 As New DataGridTextBoxColumn
        Col3.HeaderText = "JobTitle"
        Col3.MappingName = "JobTitle"
        Col3.Width = iWidth
        Col3.NullText = ""
        Ts1.GridColumnStyles.Add(Col3)
        alConWidth.Add(0)
        Dim Col4 As New DataGridTextBoxColumn
        Col4.HeaderText = "Sector"
        Col4.MappingName = "Sector"
        Col4.Width = 90
        Col4.NullText = ""
        Ts1.GridColumnStyles.Add(Col4)
        alConWidth.Add(0)
        Dim Col5 As New DataGridTextBoxColumn
        Col5.HeaderText = "Job Type"
        Col5.MappingName = "JobType"
        Col5.Width = 90
        Col5.NullText = ""
        Ts1.GridColumnStyles.Add(Col5)
        alConWidth.Add(0)
        Dim Col6 As New DataGridTextBoxColumn
        Col6.HeaderText = "Date Posted"
        Col6.MappingName = "DatePosted"
        Col6.Width = 80
        Col6.NullText = ""
        Col6.Format = "dd MMM yyyy"
        Ts1.GridColumnStyles.Add(Col6)
        alConWidth.Add(80)
        Dim Col7 As New DataGridTextBoxColumn
        Col7.HeaderText = "Expiry Date"
        Col7.MappingName = "ExpiryDate"
        Col7.Width = 85
        Col7.NullText = ""
        Col7.Format = "dd MMM yyyy"
        Ts1.GridColumnStyles.Add(Col7)
        alConWidth.Add(85)

        Ts1.BackColor = SystemColors.Window
        Ts1.HeaderBackColor = SystemColors.Window
        Ts1.AlternatingBackColor = Color.WhiteSmoke
        Ts1.SelectionBackColor = SystemColors.InactiveCaption
        Ts1.ReadOnly = True
        DataGrid1.CaptionForeColor = Color.DimGray
        DataGrid1.TableStyles.Add(Ts1)

    End Sub

    ''' <summary>
    ''' Gives every column with a fixed entry in alConWidth that width, and splits what remains
    ''' among the 0 entries. With the widths from TableGrid (305 fixed, 4 flexible) and a grid 765
    ''' wide, each flexible column gets (765 - 365) / 4 = 100.
    ''' </summary>
    Private Sub DataGrid1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Resize

        If Me.Width = 0 Then Exit Sub
        Dim iShownCol As Integer
        Dim iTotalwidth As Integer = Me.Width / 3 - 2

        Dim iconwidth As Integer = 0
        Dim izeroCount As Integer = 0
        ' Before TableGrid has filled the list there is nothing to size, so the handler stops
        ' here.
        If alConWidth.Count = 0 Then Return
        For Each colWidth As Integer In alConWidth
            iconwidth += colWidth
            If colWidth = 0 Then izeroCount += 1
        Next
        Dim iRemainingWidth As Integer = (DataGrid1.Width - (iconwidth + 60)) / izeroCount

        Dim index As Integer = 0
        For Each dtt As DataGridTableStyle In DataGrid1.TableStyles
            For Each ctt As DataGridColumnStyle In dtt.GridColumnStyles
                ' The index runs across every column style of every table style, so it relies on
                ' the grid holding only the one style TableGrid adds.
                iShownCol = CInt(alConWidth.Item(index))
                If iShownCol = 0 Then ctt.Width = iRemainingWidth Else ctt.Width = iShownCol
                index += 1
            Next
        Next


    End Sub

    ''' <summary>
    ''' Opens the full vacancy form for the current row, but only after the data server finds a
    ''' vacancy with that job number. An empty result is treated as missing.
    ''' </summary>
    Private Sub MenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            Dim i = DataGrid1.CurrentRowIndex
            If i = -1 Then Exit Sub

            If RRdata.DataServer.GetItem("Vacancies", dvWebList.Item(i)(0).ToString, "Jobnumber") = "" Then
                MessageBox.Show("Vacancy not found")
                Exit Sub
            End If

            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), dvWebList.Item(i)("Company").ToString, dvWebList.Item(i).Item(0))
        Catch
            MessageBox.Show("Error - WebManager/ShowVacancy")
        End Try
    End Sub

#End Region

#Region "Drag and Drop and save"

    ''' <summary>
    ''' Accepts any drag over the grid as a copy. The drop handler decides whether the data is
    ''' usable.
    ''' </summary>
    Private Sub DataGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragEnter
        e.Effect = DragDropEffects.Copy

    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is 1 and whose second is a vacancy id. It
    ''' loads that vacancy into the shared dataset, refuses it if it is already listed, and adds a
    ''' new row filled from it.
    ''' </summary>
    Private Sub DataGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGrid1.DragDrop
        Dim dao As DataObject

        dao = CType(e.Data, DataObject)
        Dim drVacancy As DataRow
        Dim dtExpiry As Date = Date.Now.AddDays(10)
        If dao.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim s1 As String() = dao.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Try
                If s1(0) = "1" Then 'Table identifier for Vacancies
                    DataSource.GetVacancyData(s1(1))
                    dsData = DataSource.GetDataSet()
                    drVacancy = dsData.Tables("Vacancies").Rows.Find(s1(1))
                    If drVacancy Is Nothing Then
                        MessageBox.Show("Cannot find vacancy entry")
                        Return
                    End If
                    For Each dvw As DataRow In dtWebVacancies.Rows
                        ' Deleted rows are skipped because reading a field of a row marked Deleted
                        ' throws. A vacancy removed earlier can therefore be dropped back in.
                        If dvw.RowState <> DataRowState.Deleted AndAlso dvw(0) = s1(1) Then
                            MessageBox.Show("Vacancy is already in the list")
                            Exit Sub
                        End If
                    Next
                    Dim sVacText As String = ""
                    ' Looks for an attachment of type 12 for this vacancy. If one exists, its rich
                    ' text is read into plain text through a RichTextBox.
                    Dim vrows As DataRow() = dsData.Tables("Attachments").Select(String.Format("AttachmentType = 12 AND Id = '{0}'", s1(1).Replace("'", "''")))

                    If vrows.Length > 0 Then
                        Dim Path As String = RRdata.FileServer.ToTempFile(vrows(0)("Ref").ToString)
                        If Path IsNot Nothing Then
                            Using rtf As New RichTextBox
                                Try
                                    rtf.LoadFile(Path, RichTextBoxStreamType.RichText)
                                    sVacText = rtf.Text
                                Finally
                                    ' Removes the temporary copy even when LoadFile throws.
                                    File.Delete(Path)
                                End Try
                            End Using
                        End If
                    End If


                    DataGrid1.DataSource = Nothing ' bound again below: see GetFromSite
                    Dim Drvw As DataRowView = dvWebList.AddNew
                    Drvw(0) = drVacancy(0)
                    Randomize()
                    ' Picks a key from 100001 to 999998, for example Rnd 0.5 gives 449999 + 100001
                    ' = 550000. The primary key rejects a key already in the table, and the
                    ' exception handler reports it.
                    Drvw("Key") = Int(899998 * Rnd() + 100001)
                    Drvw("Company") = drVacancy("Company").ToString
                    Drvw("JobTitle") = drVacancy("JobTitle").ToString
                    Drvw("Sector") = drVacancy("Sector").ToString
                    Drvw("JobType") = drVacancy("PermanentJob").ToString
                    Drvw("Salary") = drVacancy("Salary").ToString
                    Drvw("DatePosted") = Date.Today
                    ' Expiry is ten days after the moment of the drop, cut to the date.
                    Drvw("ExpiryDate") = dtExpiry.Date
                    Drvw("UserName") = RRdata.sLogInName
                    Drvw("Consultant") = ""
                    Drvw("ShowVacancy") = False
                    Drvw("Comments") = drVacancy("VacancyId").ToString
                    Drvw("Location") = drVacancy("Location").ToString
                    Drvw("TelForContact") = ""
                    Drvw("VacancyText") = sVacText
                    Drvw("Salary1") = drVacancy("Salary1").ToString
                    Drvw("County") = RRdata.DataServer.GetItem("Contacts", drVacancy("ContactId").ToString, "County").ToString
                    Drvw("Priority") = False
                    ' Commits the pending AddNew row into the table, so it counts as a change and
                    ' stays in the view.
                    Drvw.EndEdit()
                    DataGrid1.DataSource = dvWebList
                    DataGrid1.CaptionText = (dvWebList.Count.ToString + " Entries")
                    ' Moves to the new row, which is last in the unsorted view, so the
                    ' double-click handler opens the entry dialog on it.
                    DataGrid1.CurrentRowIndex = dvWebList.Count - 1
                    DataGrid1_DoubleClick(Me, Nothing)
                End If
                iCurrentClick = -1 ' reset from key ToolStripButton3

            Catch ex1 As System.Net.Sockets.SocketException
                MessageBox.Show("Data Service not available")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that offers to upload pending edits. It uses SendToSite, which asks again
    ''' before sending.
    ''' </summary>
    Public Sub SaveOnClose()
        If dsWebDataSet.HasChanges Then
            If MessageBox.Show("Save changes to the web site ?", "Closing", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                SendToSite()
            End If
        End If
    End Sub
#End Region

#Region "Test Menu"

    ''' <summary>
    ''' Reports the service's version string.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MessageBox.Show(WebService.Version)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        MessageBox.Show(WebService.VacanciesFileRef)
    End Sub

    ''' <summary>
    ''' Loads only the site's current vacancies and marks them unchanged. It clears the list without
    ''' the overwrite prompt GetFromSite shows, and any error leaves the list as it stands.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            dsWebDataSet.Clear()
            If WebService.Count() = 0 Then
                MessageBox.Show("There are no current vacancies on web site")
            Else
                dsWebDataSet.Merge(WebService.GetAllCurrentVacancies)
                dsWebDataSet.AcceptChanges()
            End If
        Catch
        End Try
    End Sub

#End Region

#Region "Close entry"

    ''' <summary>
    ''' Detaches from the application's style event, so the closed form stops receiving it. It saves
    ''' the shared main dataset if it changed and disposes the business component. Cancel ends
    ''' False, so the close goes ahead.
    ''' </summary>
    Private Sub WebManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        If dsData.HasChanges Then
            DataSource.Save()
        End If
        DataSource.Dispose()
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Opens the modal entry dialog on the current row's view, passing this form. Any error is
    ''' swallowed, so a failure leaves the grid as it was.
    ''' </summary>
    Private Sub DataGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick
        Try
            If DataGrid1.CurrentRowIndex < 0 Then Exit Sub
            Dim frm As New WebEntry(Me, dvWebList(DataGrid1.CurrentRowIndex))
            frm.ShowDialog()
            frm.Dispose()
        Catch
        End Try

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        GetFromSite()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        SendToSite()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        DeleteItem()
    End Sub

#End Region

    ' Mono's DataGrid edits its current cell on entering and ends the edit on leaving, both of which
    ' throw while the grid has no rows (a click away from the empty grid ended the program).
    Private Class VacanciesGrid
        Inherits DataGrid
        ''' <summary>
        ''' ListManager is Nothing before the grid is bound and has zero items when the list is
        ''' empty. In both cases the base edit handling is skipped.
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            If ListManager IsNot Nothing AndAlso ListManager.Count > 0 Then MyBase.OnEnter(e)
        End Sub
        ''' <summary>
        ''' Uses the same check as OnEnter, so leaving an empty or unbound grid does not end an
        ''' edit.
        ''' </summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            If ListManager IsNot Nothing AndAlso ListManager.Count > 0 Then MyBase.OnLeave(e)
        End Sub
    End Class

End Class
