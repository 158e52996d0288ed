''' <summary>
''' Shows one diary week as six lists, Monday to Friday plus a shared Saturday–Sunday list, each fed
''' by its own DataView over DiaryData.DiaryTable. SetupWeek finds the Monday of the given date and
''' sets each view's filter to the current diary, that day's date range and types 0, 10 or 5. The
''' FillWeekDay and FillWeekEnd methods then rebuild the lists, and the ListChanged handlers repeat
''' that fill whenever the table changes. Clicks, drags and context-menu commands map the sender
''' list back to its view by control name and edit the underlying DataRow. Note text and day
''' navigation go through the late-bound AddrDiary object, so SetParent must be assigned before
''' those events fire.
''' </summary>
Public Class WeekForm
    Dim dvMon As New DataView(DiaryData.DiaryTable)
    Dim dvTues As New DataView(DiaryData.DiaryTable)
    Dim dvWed As New DataView(DiaryData.DiaryTable)
    Dim dvThurs As New DataView(DiaryData.DiaryTable)
    Dim dvFri As New DataView(DiaryData.DiaryTable)
    Dim dvSatSun As New DataView(DiaryData.DiaryTable)
    ''' <summary>
    ''' Late-bound owner set through SetParent. SetNotesText, DisplayDay and height are called on it
    ''' by name, and any call on it fails while it is Nothing.
    ''' </summary>
    Dim AddrDiary As Object
    Private iFullWeekHeight As Integer = 640
    Dim bLoaded As Boolean = False
    Dim bNewSize As Boolean = False
    ''' <summary>
    ''' Monday of the displayed week, set by SetupWeek. Every day offset used by labels, drops and
    ''' new entries counts from it: 0 is Monday and 5 is Saturday.
    ''' </summary>
    Dim dDateofMon As Date
    ''' <summary>
    ''' Diary whose entries are shown. It starts as sLogInName and is written into the Username
    ''' filter and into new or dropped rows.
    ''' </summary>
    Dim sCurrentDiary As String = sLogInName
    Dim dCurrentDate As Date = Now.Date
    Private sTabPageSize As Integer
    Private Sub WeekForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListView2.View = View.Details
        ListView3.View = View.Details
        ListView4.View = View.Details
        ListView5.View = View.Details
        ListView6.View = View.Details
        ListView7.View = View.Details
        ' Sorting by Time makes each view's row order match the list order built by FillWeekDay.
        ' The click, drag and menu handlers rely on this when they use a list's selected index to
        ' reach the view row.
        dvMon.Sort = "Time"
        dvTues.Sort = "Time"
        dvWed.Sort = "Time"
        dvThurs.Sort = "Time"
        dvFri.Sort = "Time"
        dvSatSun.Sort = "Time"
        dvMon.RowStateFilter = DataViewRowState.CurrentRows
        dvTues.RowStateFilter = DataViewRowState.CurrentRows
        dvWed.RowStateFilter = DataViewRowState.CurrentRows
        dvThurs.RowStateFilter = DataViewRowState.CurrentRows
        dvFri.RowStateFilter = DataViewRowState.CurrentRows
        dvSatSun.RowStateFilter = DataViewRowState.CurrentRows
        ' Runs before the ListChanged handlers are attached, so the RowFilter changes made here
        ' fill each list only through SetupWeek's own fill calls.
        SetupWeek(dCurrentDate)

        AddHandler dvMon.ListChanged, AddressOf MonListChanged
        AddHandler dvTues.ListChanged, AddressOf tuesListChanged
        AddHandler dvWed.ListChanged, AddressOf WedListChanged
        AddHandler dvThurs.ListChanged, AddressOf ThursListChanged
        AddHandler dvFri.ListChanged, AddressOf FriListChanged
        AddHandler dvSatSun.ListChanged, AddressOf SatSunListChanged
        bLoaded = True
        ' Changing the height by one pixel raises Resize, so Week_Resize lays out the six rows
        ' once the lists are filled.
        Me.Height=Me.Height -1
    End Sub
    Private Sub ListViews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.Click, ListView3.Click, ListView4.Click, ListView5.Click, ListView6.Click, ListView7.Click
        ' Late binding on sender. The selected index is a position in the list, which equals the
        ' row position in the matching sorted view.
        Dim index As ListView.SelectedIndexCollection = sender.SelectedIndices
        If index.Count = 0 Then Exit Sub
        Dim dvDiary As DataRowView = Nothing
        Dim sname As Object = sender.name
        If sname = ListView2.Name Then
            dvDiary = dvMon.Item(index.Item(0))
        ElseIf sname = ListView3.Name Then
            dvDiary = dvTues.Item(index.Item(0))
        ElseIf sname = ListView4.Name Then
            dvDiary = dvWed.Item(index.Item(0))
        ElseIf sname = ListView5.Name Then
            dvDiary = dvThurs.Item(index.Item(0))
        ElseIf sname = ListView6.Name Then
            dvDiary = dvFri.Item(index.Item(0))
        ElseIf sname = ListView7.Name Then
            dvDiary = dvSatSun.Item(index.Item(0))
        End If
        ' Shows the selected entry's Text through the owner. This handler has no Try, so an owner
        ' that is Nothing raises the error to the caller.
        AddrDiary.SetNotesText(dvDiary("Text").ToString)
    End Sub
    Public WriteOnly Property SetParent()
        Set(ByVal Value)
            AddrDiary = Value
        End Set
    End Property
    Private Sub ListWeekView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.DoubleClick, ListView3.DoubleClick, ListView4.DoubleClick, ListView5.DoubleClick, ListView6.DoubleClick, ListView7.DoubleClick
        Dim index As ListView.SelectedIndexCollection = sender.SelectedIndices
        If index.Count = 0 Then Exit Sub
        Dim dvDiary As DataRowView = Nothing
        Dim sname As Object = sender.name
        If sname = ListView2.Name Then
            dvDiary = dvMon.Item(index.Item(0))
        ElseIf sname = ListView3.Name Then
            dvDiary = dvTues.Item(index.Item(0))
        ElseIf sname = ListView4.Name Then
            dvDiary = dvWed.Item(index.Item(0))
        ElseIf sname = ListView5.Name Then
            dvDiary = dvThurs.Item(index.Item(0))
        ElseIf sname = ListView6.Name Then
            dvDiary = dvFri.Item(index.Item(0))
        ElseIf sname = ListView7.Name Then
            dvDiary = dvSatSun.Item(index.Item(0))
        End If
        ' Column 0 of the row is passed as the entry key; NewEntry passes True for a row it has
        ' just created, and this path passes False for an existing one.
        Dim sf As New DiaryEntry(dvDiary(0), False)
        sf.ShowDialog()
        sf.Dispose()
    End Sub
    ''' <summary>
    ''' Re-applies the filters for the stored date, for example after SetDiary changes the diary,
    ''' which does not refresh on its own.
    ''' </summary>
    Public Sub RefreshView()
        SetupWeek(dCurrentDate)
    End Sub
    Friend Sub SetupWeek(ByVal dDate As Date)
        ' set to monday
        dCurrentDate = dDate
        ' DayOfWeek.ToString gives the enum member name, so the names matched here are the fixed
        ' English names. A Sunday steps back six days, so Sunday belongs to the week whose Monday
        ' came before it.
        Select Case dDate.DayOfWeek.ToString
            Case "Monday"
                dDateofMon = dDate
            Case "Tuesday"
                dDateofMon = dDate.AddDays(-1)
            Case "Wednesday"
                dDateofMon = dDate.AddDays(-2)
            Case "Thursday"
                dDateofMon = dDate.AddDays(-3)
            Case "Friday"
                dDateofMon = dDate.AddDays(-4)
            Case "Saturday"
                dDateofMon = dDate.AddDays(-5)
            Case "Sunday"
                dDateofMon = dDate.AddDays(-6)
        End Select
        ' Doubles single quotes so a diary name containing an apostrophe cannot end the quoted
        ' Username literal in the filter expression.
        Dim sDiary As String = Replace(sCurrentDiary, "'", "''")
        Label4.Text = String.Format("Mon  {0}", dDateofMon.Day.ToString)
        ' The two bounds take the whole calendar day from midnight to 23:59:59. For example, a
        ' Monday of 2-digit day 15 filters rows dated from that day's 00:00:00 through 23:59:59,
        ' and only Type 0, 10 or 5 rows pass.
        dvMon.RowFilter = String.Format("Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' AND (Type = 0 OR Type = 10 OR Type = 5)", sDiary, dDateofMon.Date.ToString("yyyy-MM-dd"))
        FillWeekDay(ListView2, dvMon)
        Label5.Text = String.Format("Tues {0}", dDateofMon.AddDays(1).Day.ToString)
        dvTues.RowFilter = String.Format("Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' AND (Type = 0 OR Type = 10 OR Type = 5)", sDiary, dDateofMon.AddDays(1).Date.ToString("yyyy-MM-dd"))
        FillWeekDay(ListView3, dvTues)
        Label6.Text = String.Format("Wed {0}", dDateofMon.AddDays(2).Day.ToString)
        dvWed.RowFilter = String.Format("Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' AND (Type = 0 OR Type = 10 OR Type = 5)", sDiary, dDateofMon.AddDays(2).Date.ToString("yyyy-MM-dd"))
        FillWeekDay(ListView4, dvWed)
        Label7.Text = String.Format("Thurs{0}", dDateofMon.AddDays(3).Day.ToString)
        dvThurs.RowFilter = String.Format("Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' AND (Type = 0 OR Type = 10 OR Type = 5)", sDiary, dDateofMon.AddDays(3).Date.ToString("yyyy-MM-dd"))
        FillWeekDay(ListView5, dvThurs)
        Label8.Text = String.Format("Fri     {0}", dDateofMon.AddDays(4).Day.ToString)
        dvFri.RowFilter = String.Format("Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59' AND (Type = 0 OR Type = 10 OR Type = 5)", sDiary, dDateofMon.AddDays(4).Date.ToString("yyyy-MM-dd"))
        FillWeekDay(ListView6, dvFri)
        Label1.Text = String.Format("Sat  Sun    {0}", dDateofMon.AddDays(5).Day.ToString)
        ' The weekend filter spans two days, from Saturday 00:00:00 through Sunday 23:59:59, so
        ' both days share ListView7 and appear in Time order.
        dvSatSun.RowFilter = String.Format("(Username = '{0}' AND (Type = 0 OR Type = 10 OR Type = 5)) AND (ItemDate >= '{1}T00:00:00' AND ItemDate <= '{2}T23:59:59')", sDiary, dDateofMon.AddDays(5).Date.ToString("yyyy-MM-dd"), dDateofMon.AddDays(6).Date.ToString("yyyy-MM-dd"))
        FillWeekEnd()
    End Sub
    ''' <summary>
    ''' Rebuilds one weekday list from its view. The list is cleared first, so repeated calls from
    ''' SetupWeek and ListChanged never duplicate items.
    ''' </summary>
    Private Sub FillWeekDay(ByRef lv As ListView, ByRef dv As DataView)
        lv.Items.Clear()
        If dv.Count = 0 Then Exit Sub
        Try
            Dim i As Integer
            For i = 0 To dv.Count - 1 Step 1
                Dim lvi As New ListViewItem()
                ' A null Icon falls back to image 0; otherwise the stored number is used directly
                ' as the image index.
                If dv.Item(i).Row.IsNull("Icon") Then
                    lvi.ImageIndex = 0
                Else
                    lvi.ImageIndex = CInt(dv.Item(i)("Icon"))
                End If
                lvi.Checked = False
                lvi.Text = ""
                lv.Items.Add(lvi)
                ' The subitems after the icon column are Time and then Subject, which is why
                ' NewSize1 widens column 2 in the weekday lists.
                lv.Items.Item(i).SubItems.Add(dv.Item(i)("Time"))
                lv.Items.Item(i).SubItems.Add(dv.Item(i)("Subject").ToString)
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Same as FillWeekDay but without the Time column, so ListView7 has only icon and Subject
    ''' columns and NewSize1 widens its column 1.
    ''' </summary>
    Private Sub FillWeekEnd()
        Try
            ListView7.Items.Clear()
            If dvSatSun.Count = 0 Then Exit Sub
            Dim i As Integer
            For i = 0 To dvSatSun.Count - 1 Step 1
                Dim lvi As New ListViewItem()
                If dvSatSun.Item(i).Row.IsNull("Icon") Then
                    lvi.ImageIndex = 0
                Else
                    lvi.ImageIndex = CInt(dvSatSun.Item(i)("Icon"))
                End If
                lvi.Text = ""
                ListView7.Items.Add(lvi)
                ListView7.Items.Item(i).SubItems.Add(dvSatSun.Item(i)("Subject").ToString)
            Next
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Setting a RowFilter or editing, adding or soft-deleting a table row raises ListChanged on
    ''' the affected views, which refills only that day's list.
    ''' </summary>
    Protected Sub MonListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekDay(ListView2, dvMon)
    End Sub
    Protected Sub tuesListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekDay(ListView3, dvTues)
    End Sub
    Protected Sub WedListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekDay(ListView4, dvWed)
    End Sub
    Protected Sub ThursListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekDay(ListView5, dvThurs)
    End Sub
    Protected Sub FriListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekDay(ListView6, dvFri)
    End Sub
    Protected Sub SatSunListChanged(ByVal sender As Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        FillWeekEnd()
    End Sub
    ''' <summary>
    ''' Day labels open that day in the owner through DisplayDay and also make it the stored current
    ''' date; Label4 is Monday, offset 0.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        dCurrentDate = dDateofMon
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        dCurrentDate = dDateofMon.Add(New TimeSpan(1, 0, 0, 0))
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        dCurrentDate = dDateofMon.Add(New TimeSpan(2, 0, 0, 0))
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        dCurrentDate = dDateofMon.Add(New TimeSpan(3, 0, 0, 0))
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        dCurrentDate = dDateofMon.Add(New TimeSpan(4, 0, 0, 0))
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    ''' <summary>
    ''' Label1 heads the weekend row and opens Saturday, offset 5, not Sunday.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        dCurrentDate = dDateofMon.Add(New TimeSpan(5, 0, 0, 0))
        AddrDiary.DisplayDay(dCurrentDate)
    End Sub
    ''' <summary>
    ''' Starts a copy drag of the selected entry from any of the six lists. Errors, for example no
    ''' matching view, end the drag attempt silently.
    ''' </summary>
    Private Sub ListViewWeek_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView2.ItemDrag, ListView3.ItemDrag, ListView4.ItemDrag, ListView5.ItemDrag, ListView6.ItemDrag, ListView7.ItemDrag
        Dim index As ListView.SelectedIndexCollection = sender.SelectedIndices
        If index.Count = 0 Then Exit Sub
        Dim dv As DataView = Nothing
        Dim sname As Object = sender.name
        If sname = ListView2.Name Then
            dv = dvMon
        ElseIf sname = ListView3.Name Then
            dv = dvTues
        ElseIf sname = ListView4.Name Then
            dv = dvWed
        ElseIf sname = ListView5.Name Then
            dv = dvThurs
        ElseIf sname = ListView6.Name Then
            dv = dvFri
        ElseIf sname = ListView7.Name Then
            dv = dvSatSun
        End If
        Try
            ' The DiaryItemId travels as the drag data and is read back as text in DragDrop, so it must
            ' convert cleanly to a string.
            sender.DoDragDrop(dv.Item(index.Item(0)).Item("DiaryItemId"), DragDropEffects.Copy)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Moves an existing entry to the day of the list it is dropped on. The row is looked up in
    ''' DiaryTable by the dropped text, with quotes doubled for the filter literal.
    ''' </summary>
    Private Sub ListViewWeek_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView2.DragDrop, ListView3.DragDrop, ListView4.DragDrop, ListView5.DragDrop, ListView6.DragDrop, ListView7.DragDrop
        Dim oData As Object = e.Data.GetData(DataFormats.Text)
        If oData Is Nothing Then Exit Sub
        Dim sID As String = oData.ToString
        Dim dr() As DataRow = DiaryData.DiaryTable.Select("DiaryItemId = '" & Replace(sID, "'", "''") & "'")
        ' Text that matches no DiaryItemId, for example text from another program, is ignored.
        If dr.Length = 0 Then Exit Sub
        ' The dropped row is taken into the current diary and set to Type 0, so it passes the view
        ' filters whatever diary or type it had before.
        dr(0)("Username") = sCurrentDiary
        dr(0)("Type") = 0
        Dim sName As Object = sender.name
        If sName = ListView2.Name Then
            ' Only the date is written and Time is left as it was. Changing ItemDate takes the row
            ' out of its old view and into the target one, and each view's ListChanged refills its
            ' list.
            dr(0)("ItemDate") = dDateofMon
        ElseIf sName = ListView3.Name Then
            dr(0)("ItemDate") = dDateofMon.Add(New TimeSpan(1, 0, 0, 0))
        ElseIf sName = ListView4.Name Then
            dr(0)("ItemDate") = dDateofMon.Add(New TimeSpan(2, 0, 0, 0))
        ElseIf sName = ListView5.Name Then
            dr(0)("ItemDate") = dDateofMon.Add(New TimeSpan(3, 0, 0, 0))
        ElseIf sName = ListView6.Name Then
            dr(0)("ItemDate") = dDateofMon.Add(New TimeSpan(4, 0, 0, 0))
        ElseIf sName = ListView7.Name Then
            ' A drop on the weekend list always lands on Saturday, offset 5, even if the entry
            ' came from Sunday.
            dr(0)("ItemDate") = dDateofMon.Add(New TimeSpan(5, 0, 0, 0))
        End If
    End Sub
    Private Sub ListViewWeek_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView2.DragEnter, ListView3.DragEnter, ListView4.DragEnter, ListView5.DragEnter, ListView6.DragEnter, ListView7.DragEnter
        ' Every drag is accepted here. Only the DiaryItemId lookup in DragDrop decides whether anything
        ' changes.
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Layout height comes from the owner, minus 80, when bFloating is set, or from the parent
    ''' control otherwise. Failures such as a missing parent are ignored and leave the layout
    ''' unchanged.
    ''' </summary>
    Private Sub Week_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If bFloating Then
                NewSize1(AddrDiary.height - 80)
            Else
                sTabPageSize = Me.Parent.Height
                NewSize1(sTabPageSize)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Splits the height into six equal rows stacked from the top. For height 640: (640 - 20) / 6
    ''' is 103.33, stored as 103, so rows start at y 0, 103, 206, 309, 412 and 515.
    ''' </summary>
    Sub NewSize1(ByVal height As Integer)
        Try
            Dim i As Integer
            ' The division gives a Double that is rounded when stored into the Integer.
            Dim iL1 As Integer = (height - 20) / 6
            ' Width left for the Subject column after 147 pixels of fixed space. A form 600 wide
            ' gives 453.
            Dim iListWidth As Integer = Me.Width - 127 - 20
            ' The Monday label and list keep their designer position and only get a new height;
            ' every later row is moved to y = i with lists at x 52 beside labels at x 0.
            Label4.Size = New Size(Label4.Size.Width, iL1)
            ListView2.Size = New Size(ListView2.Size.Width, iL1)
            ListView2.Columns(2).Width = iListWidth
            i = iL1
            Label5.Location = New Point(0, i)
            Label5.Size = New Size(Label5.Size.Width, iL1)
            ListView3.Size = New Size(ListView3.Size.Width, iL1)
            ListView3.Location = New Point(52, i)
            ListView3.Columns(2).Width = iListWidth
            i = i + iL1
            Label6.Location = New Point(0, i)
            Label6.Size = New Size(Label6.Size.Width, iL1)
            ListView4.Size = New Size(ListView4.Size.Width, iL1)
            ListView4.Location = New Point(52, i)
            ListView4.Columns(2).Width = iListWidth
            i = i + iL1
            Label7.Location = New Point(0, i)
            Label7.Size = New Size(Label7.Size.Width, iL1)
            ListView5.Size = New Size(ListView5.Size.Width, iL1)
            ListView5.Location = New Point(52, i)
            ListView5.Columns(2).Width = iListWidth
            i = i + iL1
            Label8.Location = New Point(0, i)
            Label8.Size = New Size(Label8.Size.Width, iL1)
            ListView6.Size = New Size(ListView6.Size.Width, iL1)
            ListView6.Location = New Point(52, i)
            ListView6.Columns(2).Width = iListWidth
            i = i + iL1
            Label1.Location = New Point(0, i)
            Label1.Size = New Size(Label1.Size.Width, iL1)
            ListView7.Size = New Size(ListView7.Size.Width, iL1)
            ListView7.Location = New Point(52, i)
            ListView7.Columns(1).Width = iListWidth
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Setting the diary only stores the name; RefreshView or SetupWeek must run before the lists
    ''' show the new diary.
    ''' </summary>
    Public Property SetDiary As String
        Get
            Return sCurrentDiary
        End Get
        Set(value As String)
            sCurrentDiary = value
        End Set
    End Property
    ''' <summary>
    ''' Creates an entry on the day at offset index from Monday, from 0 for Monday to 5 for
    ''' Saturday, and opens it for editing.
    ''' </summary>
    Public Sub NewEntry(ByVal index As Integer)
        Try
            Dim tr As DataRow = DiaryData.GetNewEntry
            ' Column 0 holds the row key, a string from the application factory; DiaryEntry
            ' receives the same value below.
            tr(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
            tr("ItemDate") = dDateofMon.Add(New TimeSpan(index, 0, 0, 0))
            tr("Username") = sCurrentDiary
            tr("Type") = 0
            ' Defaults give an untimed, incomplete entry of Type 0 in the current diary, so it
            ' passes that day's view filter as soon as it is added.
            tr("Time") = "00:00"
            tr("TaskCompleted") = False
            tr("Subject") = ""
            tr("Text") = ""
            tr.EndEdit()
            ' The row is added before the dialog opens, so it already exists when DiaryEntry
            ' receives its key. Any error is shown in full in a message box.
            dsDataSet1.Tables("DiaryTable").Rows.Add(tr)
            Dim sf As New DiaryEntry(tr(0), True)
            sf.ShowDialog()
            sf.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The context menu's source control picks the day offset passed to NewEntry; the weekend list
    ''' gives 5, Saturday.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            Dim name As String = ContextMenu1.SourceControl.Name
            If name = ListView2.Name Then
                NewEntry(0)
            ElseIf name = ListView3.Name Then
                NewEntry(1)
            ElseIf name = ListView4.Name Then
                NewEntry(2)
            ElseIf name = ListView5.Name Then
                NewEntry(3)
            ElseIf name = ListView6.Name Then
                NewEntry(4)
            ElseIf name = ListView7.Name Then
                NewEntry(5)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected entry after confirmation by marking it rather than removing it.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim index As ListView.SelectedIndexCollection = CObj(ContextMenu1.SourceControl).SelectedIndices
        If index.Count = 0 Then Exit Sub
        If MessageBox.Show("Are you sure you want to delete this entry?", "Delete Diary Entry", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = vbNo Then Exit Sub
        Try
            Dim row As DataRow = Nothing
            Select Case ContextMenu1.SourceControl.Name
                Case ListView2.Name
                    row = dvMon(index(0)).Row

                Case ListView3.Name
                    row = dvTues(index(0)).Row
                Case ListView4.Name
                    row = dvWed(index(0)).Row
                Case ListView5.Name
                    row = dvThurs(index(0)).Row
                Case ListView6.Name
                    row = dvFri(index(0)).Row
                Case ListView7.Name
                    row = dvSatSun(index(0)).Row
            End Select
            ' Setting Username to "Deleted" makes the row fail every view's Username filter, so it
            ' leaves the list through ListChanged while staying in the table.
            row("Username") = "Deleted"
            row.EndEdit()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Marks the selected entry's task as completed on its row; the view write reaches the shared
    ''' table.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim index As ListView.SelectedIndexCollection = CObj(ContextMenu1.SourceControl).SelectedIndices
        If index.Count = 0 Then Exit Sub
        Select Case ContextMenu1.SourceControl.Name
            Case ListView2.Name
                dvMon(index(0)).Item("TaskCompleted") = True
            Case ListView3.Name
                dvTues(index(0)).Item("TaskCompleted") = True
            Case ListView4.Name
                dvWed(index(0)).Item("TaskCompleted") = True
            Case ListView5.Name
                dvThurs(index(0)).Item("TaskCompleted") = True
            Case ListView6.Name
                dvFri(index(0)).Item("TaskCompleted") = True
            Case ListView7.Name
                dvSatSun(index(0)).Item("TaskCompleted") = True
        End Select
    End Sub

    ''' <summary>
    ''' Clears the completed flag on the selected entry's row, the reverse of MenuItem5.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim index As ListView.SelectedIndexCollection = CObj(ContextMenu1.SourceControl).SelectedIndices
        If index.Count = 0 Then Exit Sub
        Select Case ContextMenu1.SourceControl.Name
            Case ListView2.Name
                dvMon(index(0)).Item("TaskCompleted") = False
            Case ListView3.Name
                dvTues(index(0)).Item("TaskCompleted") = False
            Case ListView4.Name
                dvWed(index(0)).Item("TaskCompleted") = False
            Case ListView5.Name
                dvThurs(index(0)).Item("TaskCompleted") = False
            Case ListView6.Name
                dvFri(index(0)).Item("TaskCompleted") = False
            Case ListView7.Name
                dvSatSun(index(0)).Item("TaskCompleted") = False
        End Select
    End Sub
    ''' <summary>
    ''' Detaches the six ListChanged handlers, so later changes to the shared table no longer refill
    ''' this form's lists.
    ''' </summary>
    Private Sub WeekForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        RemoveHandler dvMon.ListChanged, AddressOf MonListChanged
        RemoveHandler dvTues.ListChanged, AddressOf tuesListChanged
        RemoveHandler dvWed.ListChanged, AddressOf WedListChanged
        RemoveHandler dvThurs.ListChanged, AddressOf ThursListChanged
        RemoveHandler dvFri.ListChanged, AddressOf FriListChanged
        RemoveHandler dvSatSun.ListChanged, AddressOf SatSunListChanged

        e.Cancel = False
    End Sub
    ''' <summary>
    ''' Has no body, so calling it has no effect.
    ''' </summary>
    Public Sub SetNotesText(ByVal text As String)

    End Sub
    ''' <summary>
    ''' Has no body; the parameter shares the field's name but nothing is assigned to either.
    ''' </summary>
    Public Sub DisplayDay(ByVal dCurrentDate As Date)

    End Sub
End Class
