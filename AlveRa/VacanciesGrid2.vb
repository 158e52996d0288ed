''' <summary>
''' Lists vacancies in a two-level tree, with company nodes at the root and vacancy nodes under
''' them, and lets the user search, open, drag and delete them. A menu handler or an Enter in the
''' search box builds a DataTable filter expression. ShowVacancies fetches the matching rows,
''' ApplyRestrictions prunes them in place, and ShowTree builds the nodes from a DataView over what
''' remains. The menu handlers set sVacanciesSearch, jobStatus and selectedUser, and the search box
''' reads them on its next Enter, so a list choice also scopes later text searches. A node whose Tag
''' is Nothing is a company, and any other node carries its vacancy's DataRowView; the key, mouse,
''' drag and double-click handlers all branch on that.
''' </summary>
Public Class VacanciesGrid2

  ''' <summary>
  ''' Holds the rows for the current filter, with disallowed rows already removed by
  ''' ApplyRestrictions before the view is built.
  ''' </summary>
  Private dtVacanciesIndex As DataTable
  ''' <summary>
  ''' Shared by ShowTree, which re-sorts it twice per rebuild, and by OnDelete, which deletes rows
  ''' through it.
  ''' </summary>
  Private dvVacs As DataView
  ''' <summary>
  ''' Column name placed in the LIKE clause of text-box searches; the search-field menu items set
  ''' it.
  ''' </summary>
  Private sVacanciesSearch As String = "Company"
  ''' <summary>
  ''' Status value added to every text-box search: 0 after the current-vacancy lists and 1 after the
  ''' closed ones.
  ''' </summary>
  Private jobStatus As Integer = 0
  ''' <summary>
  ''' When non-empty, text-box searches match this Username exactly; when empty they add "Username
  ''' like '%'", which matches any user.
  ''' </summary>
  Private selectedUser As String = ""
  ''' <summary>
  ''' Set only when a vacancy node is opened by mouse click, and read by the shortlist menu item.
  ''' </summary>
  Private selectedJobId As String = ""

  Public Event MenuSelect(ByVal Index As Integer)

  Private Sub VacanciesGrid2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
      Style(RSObjectModel.Application.UIStyle)
    End If

    TitleBar1.ImageIndex = 0
    AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    AddHandler RSObjectModel.Application.OnDelete, AddressOf OnDelete

    ' Running the menu item's handler makes the first view all current vacancies and resets the
    ' search state to its defaults.
    Me.AllCurrentVacanciesToolStripMenuItem.PerformClick()

  End Sub

  Public Sub SetFocus()
    TreeView1.Focus()
  End Sub

  Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
    Style(e.Data)
  End Sub

  Private Sub Style(ByVal styleName As String)

    ' The title bar gets a fixed style, and the tree and search box get the system window colour.
    TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Blue

    TreeView1.BackColor = SystemColors.Window
    TextBox1.BackColor = SystemColors.Window

  End Sub

  ''' <summary>
  ''' Unlike SetFocus, this also selects the first root node when the tree has any nodes.
  ''' </summary>
  Public Sub GetFocus()
    TreeView1.Focus()
    If TreeView1.Nodes.Count > 0 Then
      TreeView1.SelectedNode = TreeView1.Nodes(0)
    End If
  End Sub

#Region "Show Data"

  Private Sub ShowVacancies(ByVal SearchString As String)

    Try

      ' An empty filter leaves the current tree and table untouched.
      If SearchString = "" Then Return

      Cursor.Current = Cursors.WaitCursor

      dtVacanciesIndex = RRdata.DataServer.GetVacanciesIndex(SearchString)

      ' Pruning must happen before the view is created so that removed rows never reach the tree.
      ApplyRestrictions()

      dvVacs = New DataView(dtVacanciesIndex)

      ShowTree()

      If TreeView1.Nodes.Count > 0 Then
        TreeView1.Focus()
        TreeView1.SelectedNode = TreeView1.TopNode
      End If

    Catch ex As Net.Sockets.SocketException
      ' A socket failure gets a short message, and any other error shows the full exception text;
      ' the Finally block restores the cursor either way.
      MessageBox.Show("Data Service not available")
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Sub

  Private Sub ShowTree()

    Try
      TreeView1.Nodes.Clear()
      ' An empty view returns before BeginUpdate, so no EndUpdate is needed on this path.
      If dvVacs.Count = 0 Then Return
      TreeView1.BeginUpdate()

      ' The first pass, in company order, creates root nodes alphabetically, because
      ' GetCompanyNode appends each new root at the end.
      dvVacs.Sort = "Company ASC"

      For Each drv As DataRowView In dvVacs
        GetCompanyNode(drv("Company").ToString())
      Next

      ' The second pass, in title order, places each vacancy under its company, so children within
      ' a company appear sorted by JobTitle.
      dvVacs.Sort = "JobTitle ASC"

      For Each drv As DataRowView In dvVacs

        Dim oTreeNode As New TreeNode
        oTreeNode.Text = drv("JobTitle").ToString
        If oTreeNode.Text = "" Then oTreeNode.Text = "No JobTitle"
        ' For example, JobTitle "Driver" with VacancyId 42 gives "Driver/42"; a null or zero id
        ' leaves just "Driver", and an empty title becomes "No JobTitle".
        If Not drv.Row.IsNull("VacancyId") AndAlso CInt(drv("VacancyId")) <> 0 Then oTreeNode.Text &= "/" & drv("VacancyId").ToString
        ' A non-Nothing Tag marks this as a vacancy node for the event handlers.
        oTreeNode.Tag = drv

        GetCompanyNode(drv("Company").ToString()).Nodes.Add(oTreeNode)
      Next

      TreeView1.EndUpdate()

      ' GetNodeCount(False) counts only root company nodes, so 8 companies start collapsed and 3
      ' start expanded.
      If TreeView1.GetNodeCount(False) > 7 Then
        TreeView1.CollapseAll()
      Else
        TreeView1.ExpandAll()
      End If

    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  Private Sub ApplyRestrictions()

    Try

      ' Rows are collected first and removed afterwards, because removing from Rows while
      ' enumerating it with For Each throws.
      If RRdata.PersonalViewsOnly Then

        Dim sLogin As String = RSObjectModel.Application.LoginName
        Dim drList As New List(Of DataRow)
        For Each dr As DataRow In dtVacanciesIndex.Rows
          ' String.Equals is an exact, case-sensitive comparison, so only rows whose Username
          ' matches the login character for character survive.
          If Not String.Equals(sLogin, dr("Username").ToString()) Then
            drList.Add(dr)
          End If
        Next

        If drList.Count > 0 Then
          For Each item As DataRow In drList
            dtVacanciesIndex.Rows.Remove(item)
          Next
        End If
      End If

      ' This filter runs independently of the one above, so with both on a row must pass both to
      ' stay.
      If CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules Then

        Dim drList As New List(Of DataRow)
        For Each dr As DataRow In dtVacanciesIndex.Rows
          If Not RRdata.TeamAccessRules.AllowAccess(dr("AccessList").ToString()) Then
            drList.Add(dr)
          End If
        Next

        If drList.Count > 0 Then
          For Each item As DataRow In drList
            dtVacanciesIndex.Rows.Remove(item)
          Next
        End If
      End If

    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  ''' <summary>
  ''' Does a linear search of the root nodes by exact text for each call, and creates a new root
  ''' with a Nothing Tag when none matches. It returns Nothing only if an exception occurs.
  ''' </summary>
  Private Function GetCompanyNode(ByVal companyName As String) As TreeNode
    Try
      For Each node As TreeNode In TreeView1.Nodes
        If node.Text = companyName Then Return node
      Next

      Dim tn As New TreeNode
      tn.Text = companyName
      tn.Tag = Nothing
      TreeView1.Nodes.Add(tn)
      Return tn
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

    Return Nothing
  End Function

#End Region

#Region "Events"
  ''' <summary>
  ''' Reacts only to items of type "Vacancies". It deletes the first row whose Jobnumber equals the
  ''' item id, then rebuilds the tree.
  ''' </summary>
  Private Sub OnDelete(sender As Object, ByRef e As RSObjectModel.RSItemArgs)

    Try
      If e.ItemType <> "Vacancies" Then Return

      For Each drv As DataRowView In dvVacs
        If drv("Jobnumber") = e.ItemId Then
          ' Deleting through the view removes the row from dvVacs, so the loop returns at once
          ' instead of continuing to enumerate a changed view.
          drv.Delete()
          ShowTree()
          Return
        End If
      Next
    Catch

    End Try

  End Sub

  Private Sub TextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyUp
    Try

      Select Case e.KeyCode

        Case Keys.Enter
          If TextBox1.Text.Trim = "" Then Return

          Dim m_SearchString As String

          ' In "Ref" mode the text must parse as an integer, or Enter does nothing. For example,
          ' 42 gives "VacancyId = 42 AND Status = 0", which ignores selectedUser.
          If ToolStripDropDownButton1.Text = "Ref" Then
            Dim vacancyRef As Integer
            If Not Integer.TryParse(TextBox1.Text.Trim, vacancyRef) Then Return
            m_SearchString = String.Format("VacancyId = {0} AND Status = {1}", vacancyRef, jobStatus)
          Else
            ' A prefix match with single quotes doubled: text "Acme", column "Company", status 1
            ' and no user give "Company LIKE 'Acme%' AND Status = 1 AND Username like '%'".
            m_SearchString = String.Format("{1} LIKE '{0}%' AND Status = {2} AND {3}", TextBox1.Text.Trim.Replace("'", "''"), sVacanciesSearch, jobStatus, If(selectedUser = "", "Username like '%'", "Username = '" & Replace(selectedUser, "'", "''") & "'"))
          End If

          ShowVacancies(m_SearchString)

        ' Down and Left move between the search box, the tree and the search-field dropdown, and
        ' TreeView1_KeyDown provides the matching Up step back.
        Case Keys.Down
          TreeView1.Focus()
          TreeView1.SelectedNode = TreeView1.TopNode

        Case Keys.Left
          ToolStripDropDownButton1.Select()
          ToolStripDropDownButton1.ShowDropDown()

      End Select

    Catch
    End Try
  End Sub


  Private Sub TreeView1_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeView1.KeyDown

    Try

      If e.KeyCode = Keys.Enter Then
        If TreeView1.SelectedNode Is Nothing Then Return

        If TreeView1.Nodes.Count = 0 Then Return

        ' Enter on a company node only expands it.
        If TreeView1.SelectedNode.Tag Is Nothing Then
          TreeView1.SelectedNode.Expand()
          Return

        End If

        Cursor.Current = Cursors.WaitCursor

        'Show details here..
        RRdata.DisplayForms.ShowForm(GetType(Vacancy3), TreeView1.SelectedNode.Tag("Company").ToString, TreeView1.SelectedNode.Tag(0))
      End If

      If e.KeyCode = Keys.Up Then
        ' Up on the top node returns focus to the search box, which pairs with Down in
        ' TextBox1_KeyUp.
        If TreeView1.SelectedNode Is TreeView1.TopNode Then TextBox1.Focus()
      End If

    Catch

    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Sub

  Private Sub TreeView1_MouseEnter(sender As Object, e As EventArgs) Handles TreeView1.MouseEnter
    TextBox1.Focus()
  End Sub

  Private Sub TreeView1_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TreeView1.ItemDrag

    Try
      Dim obj As DataObject

      ' A company drag looks the company up by name and sends "9,<CompanyId>,<CompanyName>", and
      ' drags nothing if no company is found; a vacancy drag sends, for example,
      ' "1,J100,Acme/Driver".
      If e.Item.tag Is Nothing Then
        'Company data
        TreeView1.SelectedNode = CType(e.Item, TreeNode)
        Dim dt = RRdata.DataServer.GetCompaniesIndex(String.Format("CompanyName = '{0}'", TreeView1.SelectedNode.Text.Replace("'", "''")))
        If dt.Rows.Count = 0 Then Return
        obj = New DataObject(DataFormats.CommaSeparatedValue, "9," & dt.Rows(0)("CompanyId").ToString & "," & dt.Rows(0)("CompanyName").ToString)
      Else
        Dim s As String = "1," + e.Item.Tag("JobNumber") + "," + e.Item.tag("Company") + "/" + e.Item.tag("JobTitle")
        obj = New DataObject(DataFormats.CommaSeparatedValue, s)
      End If

      '(Tag is a drv of data for events that are 'dragged'.  MailMerge needs to know what
      '  type of merge data is coming in from the GridControl.  The number mixture is so MailMerge
      '  can trim the '1,' or the '9,' from the data it's getting so it only gets what it needs.)
      TreeView1.DoDragDrop(obj, DragDropEffects.Copy)

    Catch ex As Net.Sockets.SocketException

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Hit-tests the click point against each root node and then against its children, so only two
  ''' levels are checked. A click on a company expands it, and a click on a vacancy opens it and
  ''' records its id.
  ''' </summary>
  Private Sub TreeView1_MouseUp(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseUp

    Dim nodeRect As Rectangle
    Try
      If e.Button = MouseButtons.Right Then Return

      For Each node As TreeNode In TreeView1.Nodes
        nodeRect = node.Bounds
        If nodeRect.Contains(e.X, e.Y) Then
          If Not node.IsExpanded Then node.Expand()
          Return
        End If

        For Each subnode As TreeNode In node.Nodes
          nodeRect = subnode.Bounds
          If nodeRect.Contains(e.X, e.Y) Then

            Cursor.Current = Cursors.WaitCursor

            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), subnode.Tag("Company").ToString, subnode.Tag(0))
            selectedJobId = subnode.Tag(0)
            Return
          End If
        Next
      Next

    Catch

    Finally
      Cursor.Current = Cursors.Default
    End Try


  End Sub

  Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick
    Try
      ' Double-click acts only on company nodes, because vacancy nodes carry a row in their Tag.
      If TreeView1.SelectedNode.Tag IsNot Nothing Then Return

      Dim dt = RRdata.DataServer.GetCompaniesIndex(String.Format("CompanyName = '{0}'", TreeView1.SelectedNode.Text.Replace("'", "''")))
      If dt.Rows.Count = 0 Then MessageBox.Show("Company entry not found") : Return
      ' A null Restricted value is treated as unrestricted.
      If Not dt.Rows(0).IsNull("Restricted") AndAlso CBool(dt.Rows(0)("Restricted")) Then MessageBox.Show("Access to this company is restricted") : Return

      Cursor.Current = Cursors.WaitCursor
      ' Opens the Company2 form with the company name and the first column of the matching company
      ' row.
      RRdata.DisplayForms.ShowForm(GetType(Company2), TreeView1.SelectedNode.Text, dt.Rows(0)(0))


    Catch
    Finally
      Cursor.Current = Cursors.Default
    End Try
  End Sub

#End Region

#Region "ToolStripStuff"

  Private Sub AllCurrentVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllCurrentVacanciesToolStripMenuItem.Click

    TitleBar1.Text = "All Current Vacancies"
    ToolStripDropDownButton1.Text = "Company"
    sVacanciesSearch = "Company"
    TextBox1.Visible = True
    ' The list query uses a literal filter, so jobStatus and selectedUser, set after it, only
    ' affect the next text-box search.
    ShowVacancies("Status = 0")
    TextBox1.Text = ""
    jobStatus = 0
    selectedUser = ""

  End Sub

  Private Sub MyCurrentVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MyCurrentVacanciesToolStripMenuItem.Click

    TitleBar1.Text = "My Current Vacancies"
    ToolStripDropDownButton1.Text = "Company"
    TextBox1.Visible = True
    sVacanciesSearch = "Company"
    ' The list filter uses RRdata.sLogInName, while later text searches use
    ' RSObjectModel.Application.LoginName, stored in selectedUser.
    ShowVacancies(String.Format("UserName = '{0}' AND Status = 0", Replace(RRdata.sLogInName, "'", "''")))
    TextBox1.Clear()
    jobStatus = 0
    selectedUser = RSObjectModel.Application.LoginName

  End Sub

  Private Sub AllClosedVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllClosedVacanciesToolStripMenuItem.Click

    TitleBar1.Text = "All Closed Vacancies"
    ToolStripDropDownButton1.Text = "Company"
    TextBox1.Visible = True
    sVacanciesSearch = "Company"
    ShowVacancies("Status = 1")
    TextBox1.Clear()
    jobStatus = 1
    selectedUser = ""

  End Sub

  Private Sub MyClosedVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MyClosedVacanciesToolStripMenuItem.Click

    TitleBar1.Text = "My Closed Vacancies"
    ToolStripDropDownButton1.Text = "Company"
    TextBox1.Visible = True
    sVacanciesSearch = "Company"
    ShowVacancies(String.Format("UserName = '{0}' AND Status = 1", Replace(RRdata.sLogInName, "'", "''")))
    TextBox1.Clear()
    jobStatus = 1
    selectedUser = RSObjectModel.Application.LoginName

  End Sub

  Private Sub TodaysVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TodaysVacanciesToolStripMenuItem.Click

    TitleBar1.Text = "Current Vacancies"
    ToolStripDropDownButton1.Text = "Today's New Vacancies"
    TextBox1.Visible = False
    ' Hides the search box and matches rows whose RegDate is on or after midnight of today,
    ' written as an ISO date with a T00:00:00 time.
    Dim t As String = "Status = 0 AND RegDate >= '{0}T00:00:00'"
    Dim s As String = String.Format(t, Now.Date.ToString("yyyy-MM-dd"))
    ShowVacancies(s)
    jobStatus = 0

  End Sub

  Private Sub VacanciesInLast5DaysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VacanciesInLast5DaysToolStripMenuItem.Click

    TitleBar1.Text = "Current Vacancies"
    ToolStripDropDownButton1.Text = "New in Last 5 Days"
    TextBox1.Visible = False
    Dim s As String
    ' Subtracting five days from today's midnight covers today and the five previous calendar
    ' days.
    Dim d = Now.Date.Subtract(New TimeSpan(5, 0, 0, 0))
    s = String.Format("Status = 0 AND RegDate >= '{0}T00:00:00'", d.ToString("yyyy-MM-dd"))
    ShowVacancies(s)
    jobStatus = 0

  End Sub

  Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
    TitleBar1.Text = "Current Vacancies"
    ToolStripDropDownButton1.Text = "New in Last 30 Days"
    TextBox1.Visible = False
    Dim s As String
    Dim d = Now.Date.Subtract(New TimeSpan(30, 0, 0, 0))
    s = String.Format("Status = 0 AND RegDate >= '{0}T00:00:00'", d.ToString("yyyy-MM-dd"))
    ShowVacancies(s)
    jobStatus = 0
  End Sub

  Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
    TitleBar1.Text = "Current Vacancies"
    ToolStripDropDownButton1.Text = "Updated in Last 7 Days"
    TextBox1.Visible = False
    Dim s As String
    Dim d = Now.Date.Subtract(New TimeSpan(7, 0, 0, 0))
    ' Requires an update within the window but registration before it, so vacancies both created
    ' and updated in the last 7 days are left out here.
    s = String.Format("Status = 0 AND LastupDate >= '{0}T00:00:00' AND RegDate < '{0}T00:00:00'", d.ToString("yyyy-MM-dd"))
    ShowVacancies(s)
    jobStatus = 0
  End Sub

  ''' <summary>
  ''' The search-field items set which column the LIKE clause in TextBox1_KeyUp uses, and clear the
  ''' box.
  ''' </summary>
  Private Sub CompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompanyToolStripMenuItem.Click
    ToolStripDropDownButton1.Text = "Company"
    TextBox1.Visible = True
    sVacanciesSearch = "Company"
    TextBox1.Text = ""
  End Sub

  Private Sub SectorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SectorToolStripMenuItem.Click
    ToolStripDropDownButton1.Text = "Sector"
    TextBox1.Visible = True
    sVacanciesSearch = "Sector"
    TextBox1.Text = ""
  End Sub

  Private Sub JobTitleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JobTitleToolStripMenuItem.Click
    ToolStripDropDownButton1.Text = "Job Title"
    TextBox1.Visible = True
    sVacanciesSearch = "JobTitle"
    TextBox1.Text = ""
  End Sub

  Private Sub JobNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JobNumberToolStripMenuItem.Click
    ToolStripDropDownButton1.Text = "Job No"
    TextBox1.Visible = True
    sVacanciesSearch = "JobNumber"
    TextBox1.Text = ""
  End Sub

  Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
    ' The "Ref" caption is what switches TextBox1_KeyUp to the integer VacancyId query; that path
    ' does not read sVacanciesSearch.
    ToolStripDropDownButton1.Text = "Ref"
    TextBox1.Visible = True
    TextBox1.Text = ""
    sVacanciesSearch = "VacancyId"
  End Sub

  Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
    Form1.FormObj.ShowForm(0)
  End Sub

  Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
    Form1.FormObj.ShowForm(6)
  End Sub

  Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
    Form1.FormObj.ShowForm(1)
  End Sub

  Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
    Form1.FormObj.ShowForm(3)
  End Sub

  Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
    Form1.FormObj.ShowForm(6)
    ' The QuickSearch dialog is shown modally after the switch and disposed once it closes.
    Dim dlg As New QuickSearch
    dlg.ShowDialog()
    dlg.Dispose()
  End Sub

  Private Sub ShowShortListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowShortListToolStripMenuItem.Click

    ' Gets the Contacts explorer's view from its Tag and shows the shortlist for the vacancy last
    ' opened by mouse click; selectedJobId is still empty if none has been opened.
    Dim ctrl As ContactsView = CType(RSObjectModel.Application.Explorers("Contacts").Tag, ContactsView)
    ctrl.Presenter.Model.ShowShortList(selectedJobId)

  End Sub

#End Region

End Class
