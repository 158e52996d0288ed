' Shows one user's diary rows whose Type is 3 or 4 in a list. A single DataView over the shared
' diary table sets which rows appear: each toolbar button, menu item or date event rewrites its
' RowFilter, and ShowList then rebuilds the ListView from it. ShowList also records each listed
' row's key in alItems, and the click, drag, delete, move and open handlers use that key to find
' the underlying DataRow again. Load subscribes to application, data-source and parent-form
' events, and Closing removes those handlers and clears the related dataset tables.
Imports System.ComponentModel
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Docking
Imports AlveRa.RRdata
Imports System.Windows
Imports RSFiles2
Imports RSProperties2
Imports RSObjectModel

Public Class CallBackDiary2

    ''' <summary>
    ''' Filtered and sorted view of RRdata.DiaryData.DiaryTable; every filter handler below replaces
    ''' its RowFilter, so only one filter is active at a time.
    ''' </summary>
    Private dvCallBacks As DataView
    ''' <summary>
    ''' Date given to items dropped onto the list; set to today when the form is built and not
    ''' reassigned in this class.
    ''' </summary>
    Private dCurrentDate As Date = Date.Today
    ''' <summary>
    ''' User whose rows are shown; every filter string embeds it, with single quotes doubled so the
    ''' RowFilter literal stays intact.
    ''' </summary>
    Private sCurrentDiary As String = RRdata.sLogInName
    ''' <summary>
    ''' Parent set through SetParent; it only receives notes text, while IDEForm, taken from the
    ''' data source, supplies the date and user events.
    ''' </summary>
    Private addrDiary As IDEDiary
    Private Log As LogPanel
    Private LogList As Content
    ''' <summary>
    ''' Parallel to ListView1.Items: entry k holds the first column of the DataRow shown at list row
    ''' k, so list indices can be turned back into table keys.
    ''' </summary>
    Private alItems As New ArrayList
    ''' <summary>
    ''' Holds the selected list indices most recently read by a handler; each handler reloads it
    ''' before use.
    ''' </summary>
    Private lvTasks As ListView.SelectedIndexCollection
    Protected manager As DockingManager
    Protected internalImages As ImageList
    Public dsData As DataSet
    Public DataSource As DiaryBEDO
    Private IDEForm As IDEDiary
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        DataSource = RRdata.DiaryData
        ' The view is built here, but its filter and sort are only set in Load.
        dvCallBacks = New DataView(RRdata.DiaryData.DiaryTable)
    End Sub

    Private Sub CallBackDiary2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ListView1.BorderStyle = BorderStyle.None
            ListView1.AllowDrop = True
            ListView1.MultiSelect = True
            ListView1.View = View.Details
            ListView1.SmallImageList = ImageList1
            RSObjectModel.Application.ActiveDocument.DataObject = RRdata.DiaryData
            ' Kept so Closing can clear its Contacts, LogItems and LogData tables.
            dsData = DataSource.GetDataSet
            ' The docking manager owns the log panel and hosts ListView1 as its inner control, so
            ' it must exist before Style or LogPanel1 run.
            manager = New DockingManager(Me, CType(1, VisualStyle))
            manager.InnerControl = ListView1
            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Style(RSObjectModel.Application.UIStyle)
            ' CurrentRows hides rows marked deleted, so rows removed by the delete button drop out
            ' of the view at once.
            dvCallBacks.RowStateFilter = DataViewRowState.CurrentRows
            dvCallBacks.Sort = "ItemDate ASC"
            LogPanel1()
            ' Passing Me as sender means ClearButtons unchecks every button, and the next line
            ' then checks the week button, so the form opens on the current week.
            ToolStripButton2_Click(Me, Nothing)
            ToolStripButton2.Checked = True
            ShowList()
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            AddHandler ListView1.ColumnClick, AddressOf ColumnClick
            ' Any diary update from the data source rebuilds the list with the current filter.
            AddHandler DataSource.OnDiaryUpdate, AddressOf ShowList
            IDEForm = CType(DataSource.ParentObject, IDEDiary)
            If IDEForm IsNot Nothing Then
                AddHandler IDEForm.DateChanged, AddressOf OnDateChanged
                AddHandler IDEForm.DiaryUserViewChanged, AddressOf OnDiaryUserViewChanged
            End If
            ' Sizes the columns once the list is docked; the last column takes up what is left of
            ' the width.
            ListView1_Resize(Me, Nothing)
            ListView1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OnUIStyleSelected(source As Object, e As StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Picks a docking style from the first letters of the style name; names that match no prefix
    ''' get the same value as the "ID" case.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            manager.Style = CType(3, VisualStyle)
        ElseIf Style.StartsWith("ID") Then
            manager.Style = CType(2, VisualStyle)
        ElseIf Style.StartsWith("Si") Then
            manager.Style = CType(4, VisualStyle)
        ElseIf Style.StartsWith("Bl") Then
            manager.Style = CType(5, VisualStyle)
        Else
            manager.Style = CType(2, VisualStyle)
        End If
    End Sub

    ''' <summary>
    ''' Shows a single day from 00:00:00 to 23:59:59. Passing Nothing as sender unchecks every
    ''' button, and the label is set afterwards because ClearButtons blanks it.
    ''' </summary>
    Private Sub OnDateChanged(dt As Date)
        Dim sender As Object = Nothing
        ClearButtons(sender)
        ToolStripLabel1.Text = dt.ToString("dd MMM yyyy")
        ' With dt on the 5th, both bounds use that day's date, so only rows dated that day for
        ' this user match.
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' )", Replace(sCurrentDiary, "'", "''"), dt.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Switches the list to another user and reapplies the current-week filter, as Load does.
    ''' </summary>
    Private Sub OnDiaryUserViewChanged(user As String)
        sCurrentDiary = user
        ToolStripButton2_Click(Me, Nothing)
        ToolStripButton2.Checked = True
        ShowList()
    End Sub

    ''' <summary>
    ''' Unchecks every toolbar button other than sender and empties the date label; callers that
    ''' want a caption must set the label after this call.
    ''' </summary>
    Private Sub ClearButtons(ByRef sender As Object)
        For Each item As ToolStripItem In ToolStrip1.Items
            If item IsNot sender Then
                If TypeOf item Is ToolStripButton Then DirectCast(item, ToolStripButton).Checked = False
            End If
        Next
        ToolStripLabel1.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the log panel, adds it to the docking manager as content titled "Log" at 200 by 200,
    ''' and places it with State value 2.
    ''' </summary>
    Private Sub LogPanel1()
        Log = New LogPanel(4)
        LogList = manager.Contents.Add(Log, "Log", internalImages, 1)
        LogList.DisplaySize = New Size(200, 200)
        LogList.HideButton = False
        manager.AddContentWithState(LogList, CType(2, State)).TabIndex = 1
    End Sub

    ''' <summary>
    ''' Only columns 4 and 5 map to sortable fields, ItemDate and Time; a blank entry leaves the
    ''' sort as it is, and a column past index 6 throws and is swallowed.
    ''' </summary>
    Private Sub ColumnClick(ByVal o As Object, ByVal e As ColumnClickEventArgs)
        Try
            Dim colstr() As String = {"", "", "", "", "ItemDate", "Time", ""}
            If colstr(e.Column) = "" Then Exit Sub
            dvCallBacks.Sort = (colstr(e.Column) & " ASC")
            ShowList()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the column headers for callers that embed the list without its header row.
    ''' </summary>
    Public Sub ShowFormOnly()
        Try
            ListView1.HeaderStyle = ColumnHeaderStyle.None
        Catch : End Try
    End Sub

    Public Sub SetDate(ByVal dDate As Date)

    End Sub

    ''' <summary>
    ''' Setting a diary user also reapplies the Today filter through the first toolbar button's
    ''' handler.
    ''' </summary>
    Public Property SetDiary() As String
        Get
            Return sCurrentDiary
        End Get
        Set(ByVal Value As String)
            sCurrentDiary = Value
            ToolStripButton1_Click(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Casts the given object to IDEDiary; the result receives notes text in ListView1_Click and
    ''' Listchanged.
    ''' </summary>
    Public WriteOnly Property SetParent() As Object
        Set(ByVal Value As Object)
            addrDiary = CType(Value, IDEDiary)
        End Set
    End Property

    ''' <summary>
    ''' The first six columns are fixed at 470 pixels in total, and the last takes the width minus
    ''' 475; an 800 pixel list gives it 325. Any error, such as too few columns, is ignored.
    ''' </summary>
    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dim1 As Object = ListView1.Width
            ListView1.Columns(0).Width = 20
            ListView1.Columns(1).Width = 100
            ListView1.Columns(2).Width = 120
            ListView1.Columns(3).Width = 100
            ListView1.Columns(4).Width = 70
            ListView1.Columns(5).Width = 60
            ListView1.Columns(6).Width = dim1 - 475
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drags the DiaryItemId of the first selected row as a Copy effect, found through its alItems
    ''' key.
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ListView1.ItemDrag
        Try
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            ListView1.DoDragDrop(RRdata.DiaryData.DiaryTable.Rows.Find(alItems(lvTasks(0))).Item("DiaryItemId"), DragDropEffects.Copy)
            ShowList()
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Dropped text is taken as a DiaryItemId. The matching row is moved to the current diary user
    ''' and dCurrentDate, and its Type is set to 3 so the filters still include it. Drops that match
    ''' no row are ignored.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Try
            Dim value As String = e.Data.GetData(DataFormats.Text).ToString()
            ' Quotes in the dropped text are doubled so it stays one string literal inside the
            ' Select expression.
            Dim rows() As DataRow = RRdata.DiaryData.DiaryTable.Select("DiaryItemId = '" & value.Replace("'", "''") & "'")
            If rows.Length = 0 Then Exit Sub
            rows(0).Item("Username") = sCurrentDiary
            rows(0).Item("ItemDate") = dCurrentDate
            rows(0).Item("Type") = 3
            rows(0).EndEdit()
            ShowList()
        Catch : End Try
    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the view in its current order. Rows with no ContactId, or whose
    ''' contact FindContact cannot find, are skipped, so list index k need not match view index k;
    ''' alItems keeps the key of each row that was added.
    ''' </summary>
    Private Sub ShowList()
        Try
            ListView1.Items.Clear()
            alItems.Clear()
            Dim i As Integer = 0
            For Each Row As DataRowView In dvCallBacks
                Dim ItemRow As DataRow = Nothing
                If Not Row.Row.IsNull("ContactId") Then
                    ItemRow = RRdata.DiaryData.FindContact(Row.Item("ContactId").ToString)
                    If ItemRow IsNot Nothing Then
                        ' Type 4 rows get image 0 from the small image list; other rows get no
                        ' image.
                        If Row.Item("Type") = 4 Then
                            Me.ListView1.Items.Add("", 0)
                        Else
                            Me.ListView1.Items.Add("")
                        End If
                        If ItemRow IsNot Nothing Then
                            Me.ListView1.Items(i).SubItems.Add(ItemRow.Item("DisplayName").ToString)
                            Me.ListView1.Items(i).SubItems.Add(ItemRow.Item("Company").ToString)
                            Me.ListView1.Items(i).SubItems.Add(ItemRow.Item("Type").ToString)
                        Else
                            Me.ListView1.Items(i).SubItems.Add(Row.Item("Subject").ToString)
                            Me.ListView1.Items(i).SubItems.Add("")
                            Me.ListView1.Items(i).SubItems.Add("")
                        End If
                        ' Columns 4 to 6 hold the item's date as "dd MMM yy", its Time value and
                        ' its Text; the first three text columns come from the contact row.
                        Me.ListView1.Items(i).SubItems.Add(CDate(Row.Item("ItemDate")).ToString("dd MMM yy"))
                        Me.ListView1.Items(i).SubItems.Add(Row.Item("Time").ToString)
                        Me.ListView1.Items(i).SubItems.Add(Row.Item("Text").ToString)
                        ' Added only when a list row was added, so alItems stays in step with
                        ' ListView1.Items and with i.
                        alItems.Add(Row.Item(0))
                        i += 1
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the notes text, the log title and the log list when the view's contents change.
    ''' </summary>
    Protected Sub Listchanged(ByVal sender As Object, ByVal args As ListChangedEventArgs)
        Try
            If addrDiary IsNot Nothing Then addrDiary.SetNotesText("")
            LogList.FullTitle = "Log"
            Log.ClearList()
        Catch ex As Exception
            MessageBox.Show("listchanged " & ex.ToString)
        End Try
    End Sub

    Private Sub CallBackDiary2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel is set during cleanup and cleared at the end, so the form still closes when a
        ' cleanup step throws and the error is shown.
        e.Cancel = True
        Try
            Log.Close()
            ' These tables belong to the dataset taken from DataSource in Load.
            dsData.Tables("Contacts").Clear()
            dsData.Tables("LogItems").Clear()
            dsData.Tables("LogData").Clear()
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            RemoveHandler ListView1.ColumnClick, AddressOf ColumnClick
            RemoveHandler DataSource.OnDiaryUpdate, AddressOf ShowList
            RemoveHandler dvCallBacks.ListChanged, AddressOf Listchanged
            If IDEForm IsNot Nothing Then
                RemoveHandler IDEForm.DateChanged, AddressOf OnDateChanged
                RemoveHandler IDEForm.DiaryUserViewChanged, AddressOf OnDiaryUserViewChanged
            End If
        Catch ex As Exception
            MessageBox.Show("Closing " & ex.ToString)
        End Try
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' For the first selected row, builds a contact block with the display name and the work,
    ''' direct and mobile numbers, loads that contact's logs and opens the contact. The block
    ''' becomes the list's tooltip and, followed by the item's Text, the parent's notes. With no
    ''' contact found, the log is reset and only the item's Text goes to the notes.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.Click
        Try
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            Dim row As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(alItems(lvTasks(0)))
            If row Is Nothing Then Exit Sub
            Dim ContactRow As DataRow = DataSource.FindContact(CStr(row("ContactId")))
            Dim s As String = ""
            If ContactRow IsNot Nothing Then
                s = ContactRow.Item("DisplayName") + vbNewLine + vbNewLine + _
                "W  " + ContactRow.Item("WorkTel").ToString + vbNewLine + _
                "D  " + ContactRow.Item("DirectTel").ToString + vbNewLine + _
                "M  " + ContactRow.Item("MobileTel").ToString + vbNewLine + vbNewLine
                DataSource.GetContactLogs(CStr(ContactRow.Item(0)))
                DataSource.OpenContact(CStr(ContactRow.Item(0)))
                LogList.FullTitle = "Log for " & ContactRow.Item("DisplayName").ToString
                ToolTip1.SetToolTip(ListView1, s)
            Else
                LogList.FullTitle = "Log"
                Log.ClearList()
            End If
            If addrDiary IsNot Nothing Then addrDiary.SetNotesText(s & row.Item("Text").ToString)
            ListView1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects every row in the list.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem1.Click
        For Index As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(Index).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Opens a modal DiaryEntry for the first selected row's key and disposes it once the dialog
    ''' closes.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        Try
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            Dim TD As New DiaryEntry(CStr(alItems(lvTasks(0))), False)
            TD.ShowDialog()
            TD.Dispose()
            ListView1.Focus()
        Catch : End Try
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        ' Enter does the same as a single click on the current selection.
        If e.KeyData = Keys.Enter Then ListView1_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Today only, 00:00:00 to 23:59:59 for the current diary user.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        ClearButtons(sender)
        ToolStripLabel1.Text = Date.Today.ToString("dd MMM yyyy")
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' )", Replace(sCurrentDiary, "'", "''"), Date.Today.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Sets StartDate to this week's Monday and EndDate to Saturday, except that a Sunday starts on
    ''' that Sunday. On a Wednesday, StartDate is two days back and EndDate three days ahead.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click
        ClearButtons(sender)
        Dim StartDate As Date
        Dim EndDate As Date
        Select Case Date.Today.DayOfWeek
            Case DayOfWeek.Sunday
                StartDate = Date.Today
                EndDate = Date.Today.AddDays(6)
            Case DayOfWeek.Monday
                StartDate = Date.Today
                EndDate = Date.Today.AddDays(5)
            Case DayOfWeek.Tuesday
                StartDate = Date.Today.AddDays(-1)
                EndDate = Date.Today.AddDays(4)
            Case DayOfWeek.Wednesday
                StartDate = Date.Today.AddDays(-2)
                EndDate = Date.Today.AddDays(3)
            Case DayOfWeek.Thursday
                StartDate = Date.Today.AddDays(-3)
                EndDate = Date.Today.AddDays(2)
            Case DayOfWeek.Friday
                StartDate = Date.Today.AddDays(-4)
                EndDate = Date.Today.AddDays(1)
            Case DayOfWeek.Saturday
                StartDate = Date.Today.AddDays(-5)
                EndDate = Date.Today
        End Select
        ' The upper bound is EndDate at 00:00:00, not at the end of that day.
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T00:00:00')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ToolStripLabel1.Text = "Week Commencing " & StartDate.ToString("dd MMM yyyy")
        ShowList()
    End Sub

    ''' <summary>
    ''' From today at midnight through midnight ten days ahead. The label stays blank because
    ''' ClearButtons emptied it.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        ClearButtons(sender)
        Dim StartDate = Date.Today
        Dim EndDate = Date.Today.AddDays(10)
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T00:00:00')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Same form as the ten-day filter, but reaching thirty days ahead.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton4.Click
        ClearButtons(sender)
        Dim StartDate = Date.Today
        Dim EndDate = Date.Today.AddDays(30)
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T00:00:00')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Drops the date condition, so all of this user's rows with Type 3 or 4 are shown.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton5.Click
        ClearButtons(sender)
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' ", Replace(sCurrentDiary, "'", "''"))
        ShowList()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every selected row.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton6.Click
        Try
            Dim alRows As New ArrayList
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            If MessageBox.Show("Are you sure you want to delete the selected items ?", _
                                    "Delete Call Backs", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The keys are copied out first, so the delete loop works from a fixed list while
                ' rows change.
                For index As Integer = 0 To lvTasks.Count - 1
                    alRows.Add(alItems(lvTasks(index)))
                Next
                For Each strItemID As String In alRows
                    Dim row As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(strItemID)
                    ' Keys no longer found in the table are skipped.
                    If row IsNot Nothing Then row.Delete()
                Next
                ShowList()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Collects the selected DataRows, then lets MoveCallBacks, opened for the current diary user,
    ''' choose a new user and date. Those are written to each row only on OK. The list is always
    ''' rebuilt, and a status message names the target user and date.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton7.Click
        If dvCallBacks.Count = 0 Then Exit Sub
        Dim MCB As MoveCallBacks, dDate As Date
        Dim alRows As ArrayList
        Try
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            alRows = New ArrayList
            For Index As Integer = 0 To lvTasks.Count - 1
                alRows.Add(RRdata.DiaryData.DiaryTable.Rows.Find(alItems(lvTasks(Index))))
            Next
            MCB = New MoveCallBacks(sCurrentDiary)
            MCB.ShowDialog()
            If MCB.DialogResult = DialogResult.OK Then
                dDate = MCB.SelectedDate
                For Each dr As DataRow In alRows
                    dr.BeginEdit()
                    dr.Item("Username") = MCB.UserName
                    dr.Item("ItemDate") = MCB.SelectedDate
                    dr.EndEdit()
                Next
            End If
            MCB.Dispose()
            ShowList()
            If MCB.DialogResult = DialogResult.OK Then RSObjectModel.Application.ShowStatus(Me, "Call Back Move to " & MCB.UserName & " on " & dDate.ToString("dd MMM yyyy"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the contact form for the first selected row's contact, passing the display name, the
    ''' contact's first column and its Descriptor. It does nothing when the row has no ContactId or
    ''' the contact is not found.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton8.Click
        Try
            lvTasks = ListView1.SelectedIndices
            If lvTasks.Count = 0 Then Exit Sub
            Dim row As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(alItems(lvTasks(0)))
            If row.IsNull("ContactId") Or row.IsNull("ContactId") Then Exit Sub
            Dim ContactRow As DataRow = DataSource.FindContact(CStr(row("ContactId")))
            If ContactRow Is Nothing Then Exit Sub
            RRdata.DisplayForms.ShowForm(GetType(Contact2), ContactRow.Item("DisplayName").ToString, ContactRow.Item(0), ContactRow.Item("Descriptor"))
            ListView1.Focus()
        Catch
        End Try
    End Sub

#Region " Time Filters "

    ''' <summary>
    ''' Uses the Monday-to-Sunday week before the current one. Going back seven days and then
    ''' stepping back to a Monday gives, on a Wednesday, the previous Wednesday, then two more days
    ''' back to that week's Monday, with EndDate six days later on the Sunday.
    ''' </summary>
    Private Sub LastWeekToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LastWeekToolStripMenuItem.Click
        ClearButtons(ToolStripDropDownButton1)
        ToolStripLabel1.Text = "Last Week"
        Dim StartDate = Date.Today.AddDays(-7)
        Do Until StartDate.DayOfWeek = DayOfWeek.Monday
            StartDate = StartDate.AddDays(-1)
        Loop
        Dim EndDate = StartDate.AddDays(6)
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T23:59:59')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    Private Sub PreviousThisMonthToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviousThisMonthToolStripMenuItem.Click
        ClearButtons(ToolStripDropDownButton1)
        ToolStripLabel1.Text = "Previous this month"
        Dim ThisMonth As Integer = Date.Today.Month
        Dim ThisYear As Integer = Date.Today.Year
        ' StartDate is the 1st of the current month. On the 1st of the month EndDate is
        ' yesterday, before StartDate, and the filter matches nothing.
        Dim StartDate As Date = New Date(ThisYear, ThisMonth, 1)
        Dim EndDate As Date = Date.Today.AddDays(-1)
        ' The upper bound is 23:59:59 on yesterday's date, so today's rows are left out.
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T23:59:59')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Covers all of the previous calendar month. In January the month becomes 0, which rolls back
    ''' to December of the previous year.
    ''' </summary>
    Private Sub LastMonthToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LastMonthToolStripMenuItem.Click
        ClearButtons(ToolStripDropDownButton1)
        ToolStripLabel1.Text = "Last Month"
        Dim LastMonth As Integer = Date.Today.Month - 1
        Dim LastMonthYear As Integer = Date.Today.Year
        If LastMonth = 0 Then
            LastMonthYear -= 1
            LastMonth = 12
        End If
        Dim StartDate As Date = New Date(LastMonthYear, LastMonth, 1)
        ' Worked example: for February 2024 DaysInMonth gives 29, so EndDate is 29 February
        ' 2024.
        Dim LastDayOfLastMonth As Integer = Date.DaysInMonth(LastMonthYear, LastMonth)
        Dim EndDate As Date = New Date(LastMonthYear, LastMonth, LastDayOfLastMonth)
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T23:59:59')", Replace(sCurrentDiary, "'", "''"), StartDate.ToString("yyyy-MM-dd"), EndDate.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

    ''' <summary>
    ''' Matches rows dated before today's midnight, with no lower bound.
    ''' </summary>
    Private Sub AllPreviousToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllPreviousToolStripMenuItem.Click
        ClearButtons(ToolStripDropDownButton1)
        ToolStripLabel1.Text = "All Previous"
        dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4) AND Username = '{0}' AND (ItemDate < '{1}T00:00:00')", Replace(sCurrentDiary, "'", "''"), Date.Today.ToString("yyyy-MM-dd"))
        ShowList()
    End Sub

#End Region

End Class
