''' <summary>
''' A form that lists vacancies belonging to one user, limited to a chosen day or date range on
''' either the registration or last-update date. Setup builds a company-sorted view over the shared
''' dataset's Vacancies table and fills a context menu of user names. It then loads today's rows
''' through ShowVacancies, which clears the table, merges rows fetched from the data server using a
''' filter built from dStart, dEnd, sUser and sCurrentCol, and refills the list. The user menu, the
''' two date-column buttons, SetDate and DateRange each change that state and reload. Row clicks
''' rely on list positions matching the view's order.
''' </summary>
Public Class RecentVacancies2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dataset is kept rather than rebuilt. Setup expects it to hold a Vacancies table, and a
    ''' failure inside Setup ends its remaining steps without a message.
    ''' </summary>
    Public Sub New(ByRef ds As DataSet)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        dsData = ds
        Setup()
    End Sub

    Dim dsData As DataSet
    ''' <summary>
    ''' Starts as the logged-in name. Choosing an entry in the users menu replaces it.
    ''' </summary>
    Dim sUser As String = RRdata.sLogInName
    Dim dvVacancies As DataView
    Dim dStart As Date
    Dim dEnd As Date
    Dim sSearchString As String
    Dim sFromDate As Date
    ''' <summary>
    ''' The date column the filter compares against. The two toolbar buttons switch it between
    ''' RegDate and LastUpdate.
    ''' </summary>
    Dim sCurrentCol As String = "RegDate"

    Public Event UpdateVacancies()

    Private Sub RecentVacancies2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Style(RSObjectModel.Application.UIStyle)
        ' Registered here and removed in Closing, so style changes reach the form only while it is
        ' open.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Sub Setup()
        Dim dr As DataRowView

        Try
            ListView1.View = View.Details
            ListView1.SmallImageList = ImageList1

            For Each dr In RRdata.menuSource.Users
                ' The menu text is read back in RSUsers_Click as the user to filter on.
                ContextMenu1.MenuItems.Add(dr.Item("Username"), New EventHandler(AddressOf RSUsers_Click))
            Next

            ToolStripStatusLabel2.Text = sUser

            dvVacancies = New DataView(dsData.Tables("Vacancies"))
            dvVacancies.Sort = "Company ASC"

            ' Sets both ends of the range to today, and that call already loads the list.
            SetDate(Date.Today)
            ShowVacancies()

            ToolStripButton1.Checked = True

            ' Sizes the columns for the starting width before any Resize event has fired.
            ListView1_Resize(Me, Nothing)

        Catch
        End Try

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)

        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then

        Else

        End If
    End Sub

    Sub DateRange(ByVal StartDate As Date, ByVal EndDate As Date)

        dStart = StartDate
        dEnd = EndDate

        ToolStripStatusLabel1.Text = StartDate.ToString("dd MMM yyyy") & " To " & EndDate.ToString("dd MMM yyyy")

        ShowVacancies()

    End Sub

    Sub SetDate(ByVal SelectedDate As Date)

        dStart = SelectedDate
        dEnd = SelectedDate

        ToolStripStatusLabel1.Text = SelectedDate.ToString("dd MMM yyyy")

        ShowVacancies()

    End Sub

    Private Sub GetVacancies(ByVal Filter As String)
        Try
            'Merge updates into vacancies
            dsData.Merge(RRdata.DataServer.SelectFromTable("Vacancies", Filter))
        Catch SocketEx As System.Net.Sockets.SocketException
            ' Other errors are reported too, so a failed fetch is not shown as an empty list.
            MessageBox.Show("Data service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Protected Sub RSUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is one of the menu items added in Setup, so its text is a user name.
        sUser = sender.text
        ToolStripStatusLabel2.Text = sUser
        ShowVacancies()
    End Sub

    Private Sub ShowVacancies()
        Try

            ' When dStart and dEnd are the same day, the filter covers 00:00:00 to 23:59:59 of
            ' that day on the chosen column. Apostrophes in the user name are doubled so the
            ' quoted literal stays intact.
            sSearchString = String.Format("{2} >= '{0}T00:00:00' AND {2} <= '{3}T23:59:59' AND UserName = '{1}'", _
                                           dStart.ToString("yyyy-MM-dd"), _
                                           Replace(sUser, "'", "''"), _
                                           sCurrentCol, _
                                           dEnd.ToString("yyyy-MM-dd"))

            ' Merge adds to existing rows, so clearing first leaves only rows that match the new
            ' filter.
            dsData.Tables("Vacancies").Clear()

            GetVacancies(sSearchString)

            dvVacancies.RowFilter = ""

            ListView1.Items.Clear()

            Dim Count As Integer = 0
            ListView1.Items.Clear()

            Dim drv As DataRowView
            For Each drv In dvVacancies
                ListView1.Items.Add(drv.Item("Company").ToString)
                ' Count is the index of the item just added, so sub-items attach to it. The order
                ' Company, JobTitle, DisplayName, PermanentJob fills the four columns.
                ListView1.Items(Count).SubItems.Add(drv.Item("JobTitle").ToString)
                ListView1.Items(Count).SubItems.Add(drv.Item("DisplayName").ToString)
                ListView1.Items(Count).SubItems.Add(drv.Item("PermanentJob").ToString)
                Count += 1
            Next

        Catch SocketEx As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service is not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Resize
        Try
            ' Reserves 25 pixels and splits the rest evenly. For example, a width of 425 gives 100
            ' per column, and 427 gives 100.5, which converts to 100.
            Dim w As Integer = (ListView1.Width - 25) / 4
            ListView1.Columns(0).Width = w
            ListView1.Columns(1).Width = w
            ListView1.Columns(2).Width = w
            ListView1.Columns(3).Width = w
        Catch
        End Try
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim lvSelectedItems As ListView.SelectedIndexCollection
        Dim iSelected As Integer

        Try
            lvSelectedItems = ListView1.SelectedIndices
            If lvSelectedItems.Count = 0 Then Exit Sub
            iSelected = lvSelectedItems.Item(0)

            ' The selected index is used directly on dvVacancies because the list was filled in
            ' the view's order. The call passes the company and the row's first column.
            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), dvVacancies.Item(iSelected).Item("Company").ToString, dvVacancies.Item(iSelected).Item(0))
        Catch
        End Try
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Dim lvSelectedItems As ListView.SelectedIndexCollection
        Dim iSelected As Integer

        Try
            lvSelectedItems = ListView1.SelectedIndices
            If lvSelectedItems.Count = 0 Then Exit Sub
            iSelected = lvSelectedItems.Item(0)

            ' The tooltip applies to the whole list, showing the last clicked row's details.
            ToolTip1.SetToolTip(ListView1, dvVacancies.Item(iSelected).Item("VacancyDetails").ToString)
        Catch

        End Try
    End Sub

    Private Sub RecentVacancies2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        e.Cancel = False
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ToolStripButton2.Checked = False
        ' The two buttons act as a pair, so checking one unchecks the other.
        sCurrentCol = "RegDate"
        ShowVacancies()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ToolStripButton1.Checked = False
        sCurrentCol = "LastUpdate"
        ShowVacancies()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Opens the users menu at a fixed offset from the toolbar.
        ContextMenu1.Show(ToolStrip1, New Point(200, 20))
    End Sub

End Class
