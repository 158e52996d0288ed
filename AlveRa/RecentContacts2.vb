''' <summary>
''' Lists contacts for one day or a date range in a details ListView, filtered by Descriptor type,
''' by a choice of date column, and by one user or all users picked from a context menu. The fields
''' hold the current filter state. The toolbar buttons, the user menu, SetDate and DateRange each
''' change one part of that state and then call ShowContacts. ShowContacts builds a row filter,
''' clears the shared Contacts table, merges fresh rows from the data server and rebuilds the list
''' from the sorted view. On load the handler for UI style changes is attached, and it is detached
''' again on closing.
''' </summary>
Public Class RecentContacts2
    Dim sUser As String = RRdata.sLogInName
    Dim dvContacts As DataView
    Dim sSearchString As String
    Dim dStart, dEnd As Date
    ''' <summary>
    ''' Name of the date column the filter compares against, switched between "RegDate" and
    ''' "lastupdate" by ToolStripButton1 and ToolStripButton2.
    ''' </summary>
    Dim sCurrentCol As String = "RegDate"
    ''' <summary>
    ''' Descriptor value the filter requires, 1 or 2, set by ToolStripButton3 and ToolStripButton4;
    ''' ShowContacts also uses it as the row's image index.
    ''' </summary>
    Dim iType As Integer = 1
    Dim selectedUserId As String = RRdata.userId
    Dim dsData As DataSet
    Dim sFilter As String

    ''' <summary>
    ''' The caller's DataSet is kept, so contacts merged here also appear in that DataSet. It must
    ''' contain a "Contacts" table by the time the form loads.
    ''' </summary>
    Public Sub New(ByRef ds As DataSet)
        MyBase.New()
        InitializeComponent()
        dsData = ds
    End Sub

    Public Event UpdateContacts()

    Private Sub RecentContacts2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dRow As DataRowView

        Try
            ListView1.View = View.Details
            ListView1.SmallImageList = ImageList1
            For Each dRow In RRdata.menuSource.Users
                ContextMenu1.MenuItems.Add(dRow("Username"), AddressOf RSUsers_Click)
            Next
            ContextMenu1.MenuItems.Add("----------------")
            ContextMenu1.MenuItems.Add("All Users", AddressOf RSUsers1_Click)
            ToolStripStatusLabel2.Text = sUser
            ' The view wraps the same table that GetContacts merges into, so it always reflects
            ' the latest fetch, ordered by last name.
            dvContacts = New DataView(dsData.Tables("Contacts"))
            dvContacts.Sort = "LastName ASC"
            ' This runs the first ShowContacts, so it has to follow the creation of dvContacts
            ' above.
            SetDate(Date.Today)
            ToolStripButton1.Checked = True
            ToolStripButton3.Checked = True
            ListView1_Resize(Me, Nothing)
            Style(RSObjectModel.Application.UIStyle)
            ' Removed again in RecentContacts2_Closing, so the application does not keep a
            ' reference to the closed form.
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
        End Try

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        If Not Style.StartsWith("O") Then
        End If
    End Sub

    Private Sub GetContacts(ByVal Filter As String)

        Try
            sSearchString = Filter
            ' Merge adds the server's rows to the existing table, which is why ShowContacts clears
            ' the table before calling this.
            dsData.Merge(RRdata.DataServer.SelectFromTable("Contacts", sSearchString))
        Catch exc As Net.Sockets.SocketException
            MessageBox.Show("Data service not available")
        Catch exc As Exception
            MessageBox.Show("Error loading contacts " & exc.ToString)
        End Try
    End Sub

    Protected Sub RSUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dr() As DataRow

        sUser = sender.text
        ToolStripStatusLabel2.Text = sUser

        ' Looks up the id for the chosen name in the first column of the first matching row. If no
        ' row matches, the id from the previous choice stays in use.
        dr = RRdata.dtUsers.Select("Username = '" & Replace(sUser, "'", "''") & "'")
        If dr.Length > 0 Then
            selectedUserId = CStr(dr(0)(0))
        End If
        ShowContacts()
    End Sub

    Protected Sub RSUsers1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With "%" the filter becomes LIKE '%', which matches every user.
        sUser = "%"
        ToolStripStatusLabel2.Text = "All Users"
        selectedUserId = "%"
        ShowContacts()
    End Sub

    Public Sub ShowContacts()

        Dim sRow As Integer
        Dim dRow As DataRowView

        Try
            ' The setting decides whether the filter matches the owner name in Username or the
            ' selected id in Lastuser.
            If RSObjectModel.Application.Settings.UserNameInTodayPage Then
                ' Each day is taken whole, e.g. SetDate on one day gives 00:00:00 to 23:59:59 of
                ' that day. Doubled quotes keep a name with
                ' an apostrophe from ending the string literal.
                sFilter = "Descriptor = " & iType & " AND (" & sCurrentCol & " >= '" & dStart.ToString("yyyy-MM-dd") & "T00:00:00' AND " & sCurrentCol & " <= '" & dEnd.ToString("yyyy-MM-dd") & "T23:59:59') AND Username LIKE '" & Replace(sUser, "'", "''") & "'"
            Else
                sFilter = "Descriptor = " & iType & " AND (" & sCurrentCol & " >= '" & dStart.ToString("yyyy-MM-dd") & "T00:00:00' AND " & sCurrentCol & " <= '" & dEnd.ToString("yyyy-MM-dd") & "T23:59:59') AND Lastuser LIKE '" & Replace(selectedUserId, "'", "''") & "'"
            End If

            ' Clearing first stops contacts from an earlier filter from staying in the view after
            ' the merge.
            dsData.Tables("Contacts").Clear()
            GetContacts(sFilter)
            sRow = 0
            ListView1.Items.Clear()
            ' Rows are added in view order, so a ListView index is also a dvContacts index; the
            ' click handlers rely on this.
            For Each dRow In dvContacts
                ' The Descriptor value picks the image, so ImageList1 needs an image at each
                ' Descriptor index in use.
                ListView1.Items.Add("", CInt(dRow("Descriptor")))
                ListView1.Items(sRow).SubItems.Add(dRow("DisplayName").ToString)
                ListView1.Items(sRow).SubItems.Add(dRow("Company").ToString)
                ListView1.Items(sRow).SubItems.Add(dRow("JobTitle").ToString)
                ListView1.Items(sRow).SubItems.Add(dRow("Location").ToString)
                sRow += 1
            Next
            ' This overwrites the date text that SetDate or DateRange has just written to the same
            ' label.
            ToolStripStatusLabel1.Text = sFilter
        Catch exc As Net.Sockets.SocketException
            MessageBox.Show("Data Service is not available")
        Catch exc As Exception
            MessageBox.Show("Error in Contact entry " & exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both ends are taken as whole days by the filter in ShowContacts.
    ''' </summary>
    Public Sub DateRange(ByVal StartDate As Date, ByVal EndDate As Date)
        dStart = StartDate
        dEnd = EndDate
        ToolStripStatusLabel1.Text = StartDate.ToString("dd MMM yyyy") & " To " & EndDate.ToString("dd MMM yyyy")
        ShowContacts()
    End Sub

    Public Sub SetDate(ByVal SelectedDate As Date)
        dStart = SelectedDate
        dEnd = SelectedDate
        ToolStripStatusLabel1.Text = SelectedDate.ToString("dd MMM yyyy")
        ShowContacts()
    End Sub

    Private Sub ListView1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Resize

        Dim iWidth As Integer

        Try
            ' Column 0 gets 25 pixels, and what is left after reserving 45 is split evenly across
            ' the other four. For example, a width of 445 gives (445 - 45) / 4 = 100 each. Any
            ' exception, such as a missing column, is ignored.
            iWidth = (ListView1.Width - 45) / 4
            ListView1.Columns(0).Width = 25
            ListView1.Columns(1).Width = iWidth
            ListView1.Columns(2).Width = iWidth
            ListView1.Columns(3).Width = iWidth
            ListView1.Columns(4).Width = iWidth
        Catch exc As Exception

        End Try
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        Dim selRow As Integer
        Dim iRowNo As Windows.Forms.ListView.SelectedIndexCollection

        Try
            iRowNo = ListView1.SelectedIndices
            If iRowNo.Count = 0 Then Exit Sub
            selRow = iRowNo(0)
            ' Opens a Contact2 form for the selected row, passing its DisplayName, its first
            ' column and its Descriptor.
            RRdata.DisplayForms.ShowForm(GetType(Contact2), dvContacts(selRow)("DisplayName"), dvContacts(selRow)(0), dvContacts(selRow)("Descriptor"))
        Catch exc As Exception

        End Try
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click

        Dim selRow As Integer
        Dim iRowNo As Windows.Forms.ListView.SelectedIndexCollection

        Try
            iRowNo = ListView1.SelectedIndices
            If iRowNo.Count = 0 Then Exit Sub
            selRow = iRowNo(0)
            ' The tooltip is set on the whole ListView, so it shows the comments of the row
            ' clicked last.
            ToolTip1.SetToolTip(ListView1, dvContacts(selRow)("Comments").ToString)
        Catch exc As Exception

        End Try
    End Sub

    Private Sub RecentContacts2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        e.Cancel = False
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ToolStripButton2.Checked = False
        sCurrentCol = "RegDate"
        ShowContacts()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ToolStripButton1.Checked = False
        sCurrentCol = "lastupdate"
        ShowContacts()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ToolStripButton4.Checked = False
        iType = 1
        ShowContacts()
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ToolStripButton3.Checked = False
        iType = 2
        ShowContacts()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' The menu holds one entry per user plus "All Users" and is shown at a fixed offset under
        ' the toolbar.
        ContextMenu1.Show(ToolStrip1, New System.Drawing.Point(350, 20))
    End Sub

End Class
