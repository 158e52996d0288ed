' Builds a tabbed start screen: a left pane with Today and Tasks pages and a right pane with
' Contacts and Vacancies pages, where both right-hand views share one data set from a
' BusinessComponent. The constructor registers that component as the active document's data
' object. The load handler lays out the panes, applies the current UI style and subscribes to
' style and date events from the application and the day form. A date change fans out to all four
' views, and a date range goes to contacts and vacancies. CloseQuery removes those subscriptions,
' then closes and releases the child forms and the data source.
Imports RSObjectModel

Public Class StartForm
    Dim leaf1, leaf2, leaf3, leaf4 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Dim Startview As Crownwood.DotNetMagic.Controls.TabGroupSequence
    Dim frmCallBack As CallBackDiary2
    Dim frmTasks As New TasksForm
    Dim frmBrowser As Browser
    Dim frmDayForm As New DayForm
    Dim DataSource As BusinessComponent

    Dim dsData As System.Data.DataSet
    Dim frmContacts As RecentContacts2
    Dim frmVacancies As RecentVacancies2

    Dim sSearchString As String
    Dim sFromDate As Date
    Dim iDays As Integer = 30
    Dim Duration As TimeSpan

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        DataSource = New BusinessComponent()
        RSObjectModel.Application.ActiveDocument.DataObject = DataSource
        ' This reads DataObject back through the active document, so it depends on the assignment
        ' above having run first.
        RSObjectModel.Application.ActiveDocument.DataObject.ParentObject = Me
    End Sub

    Private Sub StartForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TabbedGroups1.BringToFront()
            TabbedGroups1.RootSequence.Clear()
            TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Horizontal

            leaf1 = CType(TabbedGroups1.RootSequence.Item(0), Crownwood.DotNetMagic.Controls.TabGroupLeaf)
            leaf1.TabControl.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
            leaf1.TabControl.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
            ' The new sequence becomes the second child of the horizontal root, so leaf2 and its
            ' pages sit to the right of leaf1.
            Startview = TabbedGroups1.RootSequence.AddNewSequence
            leaf2 = Startview.AddNewLeaf()

            leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Today", frmDayForm))
            leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Tasks", frmTasks))
            leaf1.TabControl.DragOverSelect = True
            dsData = DataSource.GetDataSet()

            frmContacts = New RecentContacts2(dsData)
            frmVacancies = New RecentVacancies2(dsData)

            Dim page = New Crownwood.DotNetMagic.Controls.TabPage("Contacts", frmContacts)
            leaf2.TabPages.Add(page)
            ' Item(0) is the Contacts page just added, because leaf2 was created empty a few lines
            ' above.
            frmContacts.Tag = leaf2.TabPages.Item(0)
            leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Vacancies", frmVacancies))
            Dim height As Integer = Me.TabbedGroups1.Height

            ' Both panes get the full current height, with minimum widths of 210 for the left pane
            ' and 150 for the right.
            leaf1.MinimumSize = New Size(210, height)
            Startview.MinimumSize = New Size(150, height)

            leaf1.Space = 0
            Startview.Space = 100
            ' Reposition recomputes the layout from the Space values set just above.
            TabbedGroups1.RootSequence.Reposition()
            frmDayForm.ShowArrows()
            ' The current style is applied once here, before subscribing, so the form matches the
            ' application from the start.
            Style(RSObjectModel.Application.UIStyle)
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            AddHandler frmDayForm.DateChanged, AddressOf OnDateSelected
            AddHandler frmDayForm.DateSelected, AddressOf OnDateRangeSelected
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub


    Private Sub Style(ByVal Style As String)
        ' Matching is by prefix and checked in order: "Silver" gives Office2007Silver, while any
        ' value starting with "O" takes the first branch. An unmatched value leaves the style
        ' unchanged.
        If Style.StartsWith("O") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
        ElseIf Style.StartsWith("ID") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
        ElseIf Style.StartsWith("Si") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Silver
        ElseIf Style.StartsWith("Bl") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Blue
        End If
    End Sub
    Protected Sub OnDateSelected(ByVal dt As Date)
        ' Views update in a fixed order; an exception stops the rest and shows the error, so later
        ' views keep the old date.
        Try
            frmTasks.ShowTasks(dt)
            frmDayForm.SetupDay(dt)
            frmContacts.SetDate(dt)
            frmVacancies.SetDate(dt)
        Catch e As Exception
            MessageBox.Show(e.ToString)
            Return
        End Try
    End Sub

    Protected Sub OnDateRangeSelected(ByVal StartDate As Date, ByVal EndDate As Date)
        Try
            frmContacts.DateRange(StartDate, EndDate)
            frmVacancies.DateRange(StartDate, EndDate)
        Catch
            Return
        End Try
    End Sub

    Private Sub TabbedGroups1_PageChanged(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal tp As Crownwood.DotNetMagic.Controls.TabPage) Handles TabbedGroups1.PageChanged
        Try
            ' Titles must match exactly, and the "Call Backs" case does nothing, so only the Tasks
            ' page triggers work here.
            Select Case tp.Title
                Case "Call Backs"
                Case "Tasks"
                    frmTasks.ShowOnlyForm()
            End Select
        Catch
        End Try
    End Sub

    Public Function CloseQuery() As Boolean
        ' Unregister for events
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler frmDayForm.DateChanged, AddressOf OnDateSelected
        RemoveHandler frmDayForm.DateSelected, AddressOf OnDateRangeSelected

        ' Any exception in this block skips the remaining cleanup without notice, but Close and
        ' the True result still follow.
        Try
            ' Do all tidy up & garbage collection
            frmDayForm.Close()
            frmTasks.Close()
            frmVacancies.Close()
            frmContacts.Close()
            DataSource.Dispose()
            DataSource = Nothing
            frmTasks.Close()
            frmTasks = Nothing
            frmContacts.Close()
            frmContacts = Nothing
            frmVacancies.Close()
            frmVacancies = Nothing
            frmDayForm.Close()
            frmDayForm = Nothing
            TabbedGroups1.Dispose()
            TabbedGroups1 = Nothing
        Catch ex As Exception
        End Try
        Close()
        Return True
    End Function
End Class
