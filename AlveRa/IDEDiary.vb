' Hosts a diary window that docks a month calendar and a read-only notes box beside a tabbed area
' holding day, week and task views, and keeps those views on one current date and one viewed user.
' Navigation handlers (calendar selection and the previous, next and today buttons) change
' dCurrentDate, rebuild the caption shown on the calendar panel, and push the date to the day,
' week and task forms in turn. Switching users saves pending diary data, points each child form at
' the chosen name and merges that user's table into the shared diary table. Dropping an item id on
' the calendar or list view edits the matching diary row. Closing tears down the child forms,
' docking contents and tabs in a fixed order.
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Common
Imports System.ComponentModel
Imports RSObjectModel
Imports RSApp = RSObjectModel.Application
Imports AlveRa.RRdata


Partial Public Class IDEDiary
    Inherits Form
    ''' <summary>
    ''' Image list handed to each docked content created in SetForm, always with image index 1.
    ''' </summary>
    Protected internalImages As ImageList
    Protected manager As DockingManager
    ''' <summary>
    ''' The three child forms are created at field initialisation, so they already exist when the
    ''' constructor calls DisplayDay and SetTabForm.
    ''' </summary>
    Friend dayForm1 As New DayForm
    Friend weekForm As New WeekForm
    Friend taskForm1 As New TasksForm
    Friend callback As CallBackDiary2
    ''' <summary>
    ''' Shared by every instance of the form and built once over DiaryData.DiaryTable.
    ''' </summary>
    Public Shared dvEvent As New DataView(DiaryData.DiaryTable)
    ''' <summary>
    ''' Raised only from the calendar's DateSelected handler; the toolbar navigation buttons change
    ''' the date without raising it.
    ''' </summary>
    Public Event DateChanged(ByVal dt As DateTime)
    ''' <summary>
    ''' Raised only at the end of Users_Click, after the chosen user's data has been merged.
    ''' </summary>
    Public Event DiaryUserViewChanged(ByVal user As String)
    Friend Shared sConsult As String = "x"

    ''' <summary>
    ''' Twenty-six half-hour slots from 08:00 to 20:30, used as the Day tab's context menu entries;
    ''' NewItem passes the chosen slot text straight to dayForm1.NewEntry.
    ''' </summary>
    Private iTimes() As String = {"08:00", "08:30", "09:00", "09:30", "10:00", "10:30", "11:00", "11:30", "12:00", "12:30", "13:00", "13:30", "14:00", "14:30", "15:00", "15:30", "16:00", "16:30", "17:00", "17:30", "18:00", "18:30", "19:00", "19:30", "20:00", "20:30"}


    Private WithEvents Monthcalendar1 As New MonthCalendar
    Private WithEvents Listview1 As New ListView
    Friend Textbox28 As New TextBox
    Private diaryHelp As Browser
    Private WithEvents HelpListBox As New ListBox
    Private dvHelp As New DataView(dtHelpIndex)
    Private HelpTab As Crownwood.DotNetMagic.Controls.TabPage
    Private dynHelp As Content
    Private wc As WindowContent
    Private calendar As Content
    Private dayTab As Crownwood.DotNetMagic.Controls.TabPage
    Private weekTab As Crownwood.DotNetMagic.Controls.TabPage
    Private taskTab As Crownwood.DotNetMagic.Controls.TabPage
    Private dDateofMon As Date
    Private dMonths() As String = {"January", "February", "March", "April", "May", "June", _
        "July", "August", "September", "October", "November", "December"}
    ''' <summary>
    ''' Name of the diary being viewed. Comparing it with sLogInName decides whether the caption
    ''' carries a user suffix.
    ''' </summary>
    Private sCurrentDiary As String = sLogInName 'currently logged on user
    ''' <summary>
    ''' The single date that the day, week and task views are kept on; every navigation handler
    ''' changes it before redrawing those views.
    ''' </summary>
    Private dCurrentDate As Date = Date.Today
    ''' <summary>
    ''' Caption text for the calendar panel: the date as "dd MMM yyyy", followed by " (name)" when
    ''' another user's diary is being viewed.
    ''' </summary>
    Private sDateText As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs before any tab page or calendar content exists, so any step after dayForm1.SetupDay
        ' that fails is swallowed by DisplayDay's Try. Load sets the caption later.
        DisplayDay(Date.Now)
        ' The manager must exist before SetTabForm and Load's SetForm, which both use it.
        manager = New DockingManager(Me, VisualStyle.Office2003)

        'set up the tabbed form
        SetTabForm()
        Dim resources As New System.Resources.ResourceManager(GetType(IDEDiary))
        ' Assigned again here because SetTabForm sets InnerControl inside a Try that swallows
        ' errors, so this line still runs if an earlier step there failed.
        manager.InnerControl = TabControl1

        RSApp.ActiveDocument.DataObject = DiaryData

    End Sub

    Private Sub IDEDiary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Diary - " & sCurrentDiary
        If sCurrentDiary <> sLogInName Then
            ' The viewed user's name is appended only when the diary shown is not the logged-in
            ' user's own.
            sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
        Else
            sDateText = dCurrentDate.ToString("dd MMM yyyy")
        End If
        HelpListBox.ForeColor = Color.Blue
        HelpListBox.BorderStyle = BorderStyle.None
        HelpListBox.Dock = DockStyle.Fill
        ' SetForm creates the calendar content, so calendar.FullTitle can only be set after this
        ' call.
        SetForm()
        calendar.FullTitle = sDateText
        ' Applied after SetForm so the chosen style overrides the default calendar title colour
        ' that SetForm sets. An empty style keeps those defaults.
        If Not String.IsNullOrEmpty(RSApp.UIStyle) Then Style(RSApp.UIStyle)
        DiaryData.ParentObject = Me
        ToolStripLabel1.Text = "Diary View: " & RSApp.LoginName
        ' Removed again in the Closing handler; while attached, the application-level event keeps
        ' a reference to this form.
        AddHandler RSApp.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Matches prefixes in order "O", "ID", "Si", "Bl", case-sensitively, so the first prefix that
    ''' fits wins. A style that matches none leaves the manager style unchanged but still resets the
    ''' title text colour.
    ''' </summary>
    Private Sub Style(style As String)
        If style.StartsWith("O") Then
            manager.Style = VisualStyle.Office2007Blue
            Monthcalendar1.TitleBackColor = Color.FromArgb(193, 216, 240)
        ElseIf style.StartsWith("ID") Then
            manager.Style = VisualStyle.IDE2005
            Monthcalendar1.TitleBackColor = SystemColors.ControlDark
        ElseIf style.StartsWith("Si") Then
            manager.Style = VisualStyle.Office2007Silver
            Monthcalendar1.TitleBackColor = Color.Silver
        ElseIf style.StartsWith("Bl") Then
            manager.Style = VisualStyle.Office2007Black
            Monthcalendar1.TitleBackColor = Color.DimGray
        End If
        Monthcalendar1.TitleForeColor = SystemColors.ControlText
    End Sub

    'new date selected from calendar
    Private Sub MonthCalendar1_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Monthcalendar1.DateSelected
        ' Updates in a fixed order: day view, caption, DateChanged, week view, tasks, notes. Any
        ' exception skips the remaining steps without a message. e.Start is the first day of the
        ' selected range.
        Try
            dCurrentDate = e.Start
            dayForm1.SetupDay(dCurrentDate)
            If sCurrentDiary <> sLogInName Then
                sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
            Else
                sDateText = dCurrentDate.ToString("dd MMM yyyy")
            End If
            calendar.FullTitle = sDateText
            RaiseEvent DateChanged(dCurrentDate)
            weekForm.SetupWeek(dCurrentDate)
            taskForm1.ShowTasks(dCurrentDate)
            Textbox28.Text = ""  'disable any edit still in progress
        Catch
            'no active recruiter
        End Try
    End Sub

    ''' <summary>
    ''' The drag payload is read as text holding a DiaryItemId. Only the first matching row is
    ''' changed, and a drop whose id matches no row leaves the table untouched.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Listview1.DragDrop
        Try
            Dim sId As String = e.Data.GetData(DataFormats.Text).ToString
            Dim r() As DataRow = DiaryData.DiaryTable.Select("DiaryItemId = '" & sId & "'")
            If r.Length = 0 Then Exit Sub
            r(0)("Username") = sCurrentDiary
            ' The row is reassigned to the viewed diary and its Type is set to 2.
            r(0)("Type") = 2
        Catch
            'nothing to do
        End Try

    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Listview1.DragEnter
        ' Accepting every effect on enter is what allows the DragDrop event to fire for this
        ' control.
        e.Effect = DragDropEffects.All
    End Sub

    'check for dropping on calendar
    Private Sub MonthCalendar1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Monthcalendar1.DragDrop
        Dim pt As Point
        Try
            ' e.X and e.Y are screen coordinates, so they are converted to calendar client
            ' coordinates before the hit test.
            pt = New Point(e.X, e.Y)
            'check where the drop is occurring
            Dim Info As MonthCalendar.HitTestInfo = Monthcalendar1.HitTest(Monthcalendar1.PointToClient(pt).X, Monthcalendar1.PointToClient(pt).Y)
            ' Only drops on a day cell count; drops on the title, arrows or blank areas do
            ' nothing.
            If Info.HitArea = Windows.Forms.MonthCalendar.HitArea.Date Then
                ' Selects the day the user clicked on.
                Dim dt As Date = Info.Time
                ' The calendar selection moves to the day dropped on before the row is edited.
                Monthcalendar1.SetDate(dt)
                Dim sId As String = e.Data.GetData(DataFormats.Text).ToString
                Dim R() As DataRow = DiaryData.DiaryTable.Select("DiaryItemId = '" & sId & "'")
                'need to check that we have the correct table
                If R.Length = 0 Then Exit Sub  'not our data
                R(0)("Username") = sCurrentDiary
                ' The dropped item moves to the diary being viewed and to the date under the
                ' pointer, taken from the hit test.
                R(0)("ItemDate") = Info.Time
            End If
        Catch
            'nothing to do
        End Try
    End Sub

    Private Sub MonthCalendar1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Monthcalendar1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    'setup
    Private Sub SetForm()
        ' Builds the docking layout from scratch: a calendar content and a notes content. Because
        ' each call adds new contents, a caller rebuilding the layout must clear manager.Contents
        ' first, as MenuItem1_Click does.
        manager.AutoResize = False

        'CALENDAR
        Monthcalendar1.BackColor = SystemColors.Window
        Monthcalendar1.ForeColor = Color.DimGray
        ' Default title colour, the same one Style uses for "O" styles; Load replaces it when a UI
        ' style is set.
        Monthcalendar1.TitleBackColor = Color.FromArgb(193, 216, 240)
        Monthcalendar1.TitleForeColor = SystemColors.ControlText
        Monthcalendar1.AllowDrop = True
        Monthcalendar1.Font = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans

        ' Add content for calendar at Maximized zone
        calendar = manager.Contents.Add(Monthcalendar1, "Calendar", internalImages, 1)
        calendar.DisplaySize = New Size(174, 150)
        calendar.HideButton = False

        'NOTES
        Textbox28.Multiline = True
        Textbox28.ScrollBars = ScrollBars.None
        ' The notes box is display-only; other code fills it through SetNotesText, and the
        ' navigation handlers blank it.
        Textbox28.ReadOnly = True
        Textbox28.BorderStyle = BorderStyle.None
        Textbox28.BackColor = SystemColors.Window
        Textbox28.AutoSize = False
        Textbox28.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Point, 0)

        Dim edit As Content

        edit = manager.Contents.Add(Textbox28, "Diary Notes", internalImages, 1)
        edit.DisplaySize = New Size(174, 100)
        edit.HideButton = False

        ' The notes panel is docked right first. wc is kept because the calendar here and the help
        ' list in DynamicHelp are both placed into its zone.
        wc = manager.AddContentWithState(edit, State.DockRight)
        wc.BackColor = SystemColors.Window
        ' Index 0 places the calendar ahead of the notes panel in the shared zone.
        manager.AddContentToZone(calendar, wc.ParentZone, 0)

    End Sub

    'TABBED FORM
    Private Sub SetTabForm()
        Try
            ' Tabs are added in the order Day, Week, Tasks. Other handlers depend on this: index 0
            ' is treated as Day and index 1 as Week.
            dayTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Day", dayForm1))
            weekTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Week", weekForm))
            taskTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Tasks", taskForm1))
            TabControl1.TabPages("Day").AutoScroll = True
            TabControl1.AutoScroll = True

            weekForm.SetParent = Me
            dayForm1.SetParent = Me
            ' Today's tasks are loaded before the task form receives SetParent, unlike the other
            ' two forms, which get SetParent first.
            taskForm1.ShowTasks(Now.Date)
            taskForm1.SetParent = Me
            alObjects.Add(dayForm1)

            manager.InnerControl = TabControl1
        Catch
            'ignore
        End Try
    End Sub

    'SHORTCUT MENU + SET CURRENT USERS
    Private Sub ContextMenu5_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu5.Popup
        ' The menu is rebuilt on every popup from the selected tab's title, so its items always
        ' match the visible view.
        ContextMenu5.MenuItems.Clear()
        Dim iCount As Integer = 0
        Try
            Dim sTab As String = TabControl1.SelectedTab.Title
            Select Case sTab
                Case "Day"
                    ContextMenu5.MenuItems.Add("Event for this day", AddressOf NewItem)
                    ' iCount starts at 0, so a separator goes before 08:00; it is then reset to 2
                    ' and drops by one per slot. Trace: 08:00 leaves 1, 08:30 leaves 0, so a
                    ' separator comes before 09:00. This gives 13 hourly groups of two.
                    For x As Integer = 0 To iTimes.Length - 1
                        If iCount = 0 Then
                            ContextMenu5.MenuItems.Add("-")
                            iCount = 2
                        End If
                        ContextMenu5.MenuItems.Add(iTimes(x), AddressOf NewItem)
                        iCount -= 1
                    Next
                Case "Week"
                    ' The order matters because NewItem passes the clicked item's menu index to
                    ' weekForm.NewEntry: Monday is 0 through Friday 4.
                    ContextMenu5.MenuItems.Add("Monday", AddressOf NewItem)
                    ContextMenu5.MenuItems.Add("Tuesday", AddressOf NewItem)
                    ContextMenu5.MenuItems.Add("Wednesday", AddressOf NewItem)
                    ContextMenu5.MenuItems.Add("Thursday", AddressOf NewItem)
                    ContextMenu5.MenuItems.Add("Friday", AddressOf NewItem)
                ' The Tasks and CallBack tabs add no menu items and only show a message.
                Case "Tasks" : MessageBox.Show("Enter new task into text box at top of task list")
                Case "CallBack" : MessageBox.Show("Enter new call back from a contact form")
            End Select
        Catch
            'no form created
        End Try


    End Sub

    Protected Sub NewItem(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim sTab As String = TabControl1.SelectedTab.Title
            Select Case sTab
                Case "Day"
                    ' Uses late binding on sender. Text starting with "E" is the "Event for this
                    ' day" item, giving NewEntry("", 1). Any other text is a time slot such as
                    ' "09:30", giving NewEntry("09:30", 0).
                    If sender.text.startswith("E") Then dayForm1.NewEntry("", 1) Else dayForm1.NewEntry(sender.text, 0)
                Case "Week"
                    weekForm.NewEntry(sender.index)
            End Select
        Catch
            'nothing to do
        End Try
    End Sub

    'set users for calendar
    Private Sub SetUserPullDown()
        ' Pending diary edits are saved before the user list appears, so nothing unsaved is
        ' carried across a user switch.
        DiaryData.Save()
        Try
            ContextMenu2.MenuItems.Clear()
            Dim dvUsers As DataView = menuSource.Users
            Dim dr As DataRowView
            For Each dr In dvUsers
                ' One menu item is added per row of menuSource.Users, each labelled with its
                ' UserName and handled by Users_Click.
                ContextMenu2.MenuItems.Add(dr("UserName"), New System.EventHandler(AddressOf Users_Click))
            Next
            ' Shown at the mouse's X position and 10 pixels down, relative to ToolStrip2.
            ContextMenu2.Show(ToolStrip2, New Point(MousePosition.X, 10))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Protected Sub Users_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Picking the name already in view returns at once, so nothing is reloaded or flushed.
            If sender.text = sCurrentDiary Then Exit Sub  'nothing changed
            ToolStripLabel1.Text = "Diary View: " + sender.text
            sCurrentDiary = sender.text
            If sCurrentDiary <> sLogInName Then
                sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
            Else
                sDateText = dCurrentDate.ToString("dd MMM yyyy")
            End If
            calendar.FullTitle = sDateText
            Me.Text = "Diary - " & sCurrentDiary
            dayForm1.SetDiary = sCurrentDiary
            dayForm1.SetupDay(dCurrentDate)
            weekForm.SetDiary = sCurrentDiary
            weekForm.SetupWeek(dCurrentDate)
            taskForm1.SetDiary = sCurrentDiary
            taskForm1.ShowTasks(dCurrentDate)
            Textbox28.Text = ""
            ' Local changes are written out before another user's rows are fetched and merged into
            ' the same table.
            DiaryData.UpdateTables(True)  'flush before fetching other users data
            'get the others users data
            Dim dt As DataTable = DataServer.GetDiary(sCurrentDiary, 60)
            ' AcceptChanges marks the fetched rows unchanged before the merge, so they do not look
            ' like new inserts to the next update.
            dt.AcceptChanges()
            ' The table is renamed so that Merge matches it to the existing "DiaryTable" by name.
            dt.TableName = "DiaryTable"
            RSApp.CustomTables.Tables("DiaryTable").Merge(dt)
            dt.Dispose()
            RaiseEvent DiaryUserViewChanged(sCurrentDiary)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point through which other code fills the read-only notes box; any failure is
    ''' ignored.
    ''' </summary>
    Public Sub SetNotesText(ByVal Text As String)
        Try
            Textbox28.Text = Text
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Selects the Day tab and moves to the given date. Unlike the other navigation paths, the
    ''' caption here never carries the viewed user's name.
    ''' </summary>
    Public Sub DisplayDay(ByVal dDate As Date)
        Try
            dayForm1.SetupDay(dDate)
            TabControl1.TabPages(0).Selected = True

            dCurrentDate = dDate
            sDateText = dDate.ToString("dd MMM yyyy")
            calendar.FullTitle = sDateText
            Textbox28.Text = "" 'disable any edit still in progress
        Catch
            'ignore
        End Try
    End Sub

    ''' <summary>
    ''' The tab number maps 0 to Day, 1 to Week, 2 to the call-backs form and 3 to Tasks. Other
    ''' values do nothing. Passing Me as sender means ClearButtons finds no match, so every toolbar
    ''' button is unchecked.
    ''' </summary>
    Public Sub ShowForm(ByVal tab As Integer)
        Try
            Select Case tab
                Case 0 : ToolStripButton17_Click(Me, Nothing)
                Case 1 : ToolStripButton18_Click(Me, Nothing)
                Case 2 : ToolStripButton19_Click(Me, Nothing)
                Case 3 : ToolStripButton20_Click(Me, Nothing)
            End Select
        Catch
            'ignore
        End Try
    End Sub

    ''' <summary>
    ''' Works in two stages. First it makes sure a Help tab holding a Browser exists, and if that
    ''' fails it returns without touching the docking layout. Then it shows the existing help list,
    ''' or creates and fills it.
    ''' </summary>
    Private Sub DynamicHelp()
        Try
            If Not TabControl1.TabPages.Contains(TabControl1.TabPages("Help")) Then
                diaryHelp = New Browser
                diaryHelp.HelpList()
                HelpTab = New Crownwood.DotNetMagic.Controls.TabPage("Help", diaryHelp)
                TabControl1.TabPages.Add(HelpTab)
            End If
        Catch
            Exit Sub
        End Try
        Try
            ' After the first call the help content is only re-shown, so its list is filled just
            ' once per docking layout.
            If manager.Contents.Contains(dynHelp) Then
                manager.ShowContent(dynHelp)
                Exit Sub
            End If

            dynHelp = manager.Contents.Add(HelpListBox, "Help", ImageList1, 7)
            dynHelp.DisplaySize = New Size(200, 100)
            dynHelp.HideButton = False
            ' The help list joins the same zone as the calendar and notes, ahead of both at index
            ' 0.
            manager.AddContentToZone(dynHelp, wc.ParentZone, 0)

            HelpListBox.Items.Clear()
            ' The filter stays on dvHelp after this, and HelpListBox_Click relies on it: list
            ' positions match dvHelp rows one for one.
            dvHelp.RowFilter = "Module = 'Diary'"
            If dvHelp.Count = 0 Then Exit Sub
            Dim dr As DataRowView
            For Each dr In dvHelp
                HelpListBox.Items.Add(dr("Keyword"))
            Next
        Catch
            'nothing to do
        End Try
    End Sub


    Private Sub HelpListBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpListBox.Click
        Try
            TabControl1.TabPages("Help").Selected = True
            ' The list's SelectedIndex indexes the filtered dvHelp. A click with nothing selected
            ' (index -1) throws, and the exception is swallowed.
            diaryHelp.Page(dvHelp(HelpListBox.SelectedIndex)("Filename"))
        Catch
            'nada
        End Try
    End Sub

    Private Sub IDEDiary_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel is held True during teardown and reset to False at the end. Because the Try
        ' catches every exception, the close always goes ahead, even after a failed step.
        e.Cancel = True
        Try
            ' Unhooked first, so a style change arriving during teardown cannot call Style after
            ' the manager has been set to Nothing.
            RemoveHandler RSApp.OnSetStyle, AddressOf OnUIStyleSelected
            If diaryHelp IsNot Nothing Then diaryHelp.Close()
            ' Diary changes are written before the child forms that edit them are closed.
            DiaryData.UpdateTables(False)
            dayForm1.Close()
            dayForm1 = Nothing
            weekForm.Close()
            weekForm = Nothing
            taskForm1.Close()
            taskForm1 = Nothing
            alObjects.Remove(Me)
            ' Contents are cleared before the manager is disposed and released.
            manager.Contents.Clear()
            manager.Dispose()
            manager = Nothing

            DiaryData = Nothing

            ' Tab pages are removed from the control before being disposed, and the tab control is
            ' disposed last. The first failure skips the rest and is reported in a message box.
            TabControl1.TabPages.Remove(dayTab)
            TabControl1.TabPages.Remove(weekTab)
            TabControl1.TabPages.Remove(taskTab)
            dayTab.Dispose()
            dayTab = Nothing
            weekTab.Dispose()
            weekTab = Nothing
            taskTab.Dispose()
            taskTab = Nothing
            TabControl1.Dispose()
            TabControl1 = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        e.Cancel = False
    End Sub

    Public Sub endedit()
        dayForm1.endedit()
    End Sub

    ''' <summary>
    ''' Unchecks every ToolStripButton on ToolStrip2 except sender, leaving sender's own Checked
    ''' state as it is, so the clicked button controls its own check.
    ''' </summary>
    Private Sub ClearButtons(ByRef sender As Object)
        For Each item As ToolStripItem In ToolStrip2.Items
            If item IsNot sender AndAlso TypeOf item Is ToolStripButton Then CType(item, ToolStripButton).Checked = False
        Next
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ContextMenu6.Show(ToolStrip2, New Point(MousePosition.X, 10))
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Resets the docking layout by clearing all contents and rebuilding them. The help list is
        ' removed too, so DynamicHelp recreates it next time. Style is not re-applied, so the
        ' calendar title gets SetForm's default colour again.
        manager.Contents.Clear()
        SetForm()
    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        Try
            Dim change As Integer
            ' Steps a week when the Week tab (index 1) is selected, otherwise a day.
            If TabControl1.TabPages(1).Selected Then change = 7 Else change = 1
            Dim sp As New TimeSpan(change, 0, 0, 0)
            dCurrentDate = dCurrentDate.Subtract(sp)
            dayForm1.SetupDay(dCurrentDate)
            taskForm1.ShowTasks(dCurrentDate)

            If change = 1 Then
                ' A single-day step rebuilds the week view only when it lands on a Saturday, for
                ' example stepping back from Sunday. This treats the week boundary as lying
                ' between Saturday and Sunday.
                If dCurrentDate.DayOfWeek = DayOfWeek.Saturday Then weekForm.SetupWeek(dCurrentDate)
            Else
                weekForm.SetupWeek(dCurrentDate)
            End If

            If sCurrentDiary <> sLogInName Then
                sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
            Else
                sDateText = dCurrentDate.ToString("dd MMM yyyy")
            End If
            calendar.FullTitle = sDateText
            Textbox28.Text = "" 'disable any edit in progress
        Catch
            'nada
        End Try
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        Try
            Dim change As Integer
            If TabControl1.TabPages(1).Selected Then change = 7 Else change = 1
            Dim sp As New TimeSpan(change, 0, 0, 0)
            dCurrentDate = dCurrentDate.Add(sp)
            dayForm1.SetupDay(dCurrentDate)
            If change = 1 Then
                ' Mirrors the previous-day handler: a single-day step forward rebuilds the week
                ' view only on landing on a Sunday, which is the first day past that boundary.
                If dCurrentDate.DayOfWeek = DayOfWeek.Sunday Then weekForm.SetupWeek(dCurrentDate)
            Else
                weekForm.SetupWeek(dCurrentDate)
            End If
            taskForm1.ShowTasks(dCurrentDate)
            ' Here the user suffix is also dropped while bFloating is set.
            If (Not bFloating) And sCurrentDiary <> sLogInName Then
                sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
            Else
                sDateText = dCurrentDate.ToString("dd MMM yyyy")
            End If
            calendar.FullTitle = sDateText
            Textbox28.Text = "" 'disable any edit in progress
        Catch
        End Try
    End Sub

    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        Try
            ClearButtons(sender)
            ' Jumps to today's date, with the time removed, and redraws all three views.
            dCurrentDate = Now.Date
            If sCurrentDiary <> sLogInName Then
                sDateText = dCurrentDate.ToString("dd MMM yyyy") & " (" & sCurrentDiary & ")"
            Else
                sDateText = dCurrentDate.ToString("dd MMM yyyy")
            End If
            calendar.FullTitle = sDateText
            dayForm1.SetupDay(dCurrentDate)
            weekForm.SetupWeek(dCurrentDate)
            taskForm1.ShowTasks(dCurrentDate)
            ' Switches to the Day tab unless a CallBack tab exists and is selected. OrElse skips
            ' reading Selected when that tab is absent.
            If TabControl1.TabPages("CallBack") Is Nothing OrElse TabControl1.TabPages("CallBack").Selected = False Then TabControl1.TabPages(0).Selected = True
            Textbox28.Text = ""  'disable any edit still in progress
        Catch
            'ignore if no recruiter selected
        End Try
    End Sub

    'Day
    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        Try
            TabControl1.TabPages(0).Selected = True
            ClearButtons(sender)
            Textbox28.Text = ""  'disable any edit still in progress
        Catch
            'nothing to do
        End Try
    End Sub

    'Week
    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        Try
            TabControl1.TabPages(1).Selected = True
            ClearButtons(sender)
            Textbox28.Text = "" 'disable any edit still in progress
        Catch
        End Try
    End Sub

    'CallBacks
    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton19.Click
        Try
            ' Call backs open in a separate form through DisplayForms rather than in a tab of this
            ' window.
            Dim cb As CallBacks = RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs")
            ClearButtons(sender)
        Catch
            'nothing to do
        End Try
    End Sub


    'Tasks
    Private Sub ToolStripButton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton20.Click
        Try
            ' Selected by title rather than by index, unlike the Day and Week buttons.
            TabControl1.TabPages("Tasks").Selected = True

            ClearButtons(sender)
        Catch
            'nothing to do
        End Try
    End Sub

    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton21.Click
        'MY DIARY setup
        Try
            ' Returns to the login user's own diary. It neither merges data nor raises
            ' DiaryUserViewChanged, and it writes the caption without a user suffix without
            ' comparing names.
            sCurrentDiary = RSApp.LoginName
            ToolStripLabel1.Text = "Diary View: " + RSApp.LoginName
            dayForm1.SetDiary = sCurrentDiary
            dayForm1.SetupDay(dCurrentDate)
            weekForm.SetDiary = sCurrentDiary
            weekForm.SetupWeek(dCurrentDate)
            sDateText = dCurrentDate.ToString("dd MMM yyyy")
            calendar.FullTitle = sDateText
            taskForm1.SetDiary = sCurrentDiary
            taskForm1.ShowTasks(dCurrentDate)
            Me.Text = "Diary - " & sCurrentDiary
            Textbox28.Text = ""  'disable any edit still in progress
        Catch
            'nothing to do
        End Try
    End Sub

    'OTHERS
    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton22.Click
        SetUserPullDown()  'current diary already stored
    End Sub

    Private Sub ToolStripButton23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton23.Click
        ' Forces the tab strip to stay visible.
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
    End Sub

    Private Sub ToolStripButton24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton24.Click
        DynamicHelp()
        ClearButtons(sender)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'get all the diary data for the current user
        Try
            ' Pending changes are flushed first so the fetch below reflects them.
            DiaryData.UpdateTables(True)

            ' Single quotes in the name are doubled to keep the filter valid; for example, a'b
            ' becomes a''b.
            Dim dt As DataTable = DataServer.SelectFromTable("DiaryTable", String.Format("UserName = '{0}'", Replace(sCurrentDiary, "'", "''")))
            ' Accepting the changes before merging keeps the fetched rows from being treated as
            ' new inserts.
            dt.AcceptChanges()
            DiaryData.GetDataSet.Merge(dt)
            dt.Dispose()
            'show details
            RSApp.ShowStatus(Me, "All diary data retrieved for " & sCurrentDiary)
        Catch ex As Exception
            MessageBox.Show("IDE/History " + ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' Flushes pending changes and then redraws the day and week views from the current data.
        Call DiaryData.UpdateTables(True)
        dayForm1.RefreshView()
        weekForm.RefreshView()
    End Sub
End Class
