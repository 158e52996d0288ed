' Builds the application's navigation panel: a tree control whose node clicks open forms or raise
' an event, and toolstrip items that hand a menu value to Form1.FormObj.ShowForm. On load the tree
' gets a default look, then any stored UI style, and the panel subscribes to the application's
' style-change event so later changes reach the same Style routine. The mouse-down handler picks
' its action from the clicked node's ImageIndex, so node identity is carried by image index rather
' than text. Any exception in that handler is shown in a message box.
Imports AlveRa.RRdata
Imports AlveRa.RSObjectModel

Public Class MainMenu4
    Public version As String = "menu4"

    ''' <summary>
    ''' In the shown code this is raised only by the CV Lookup node, with the value 3.
    ''' </summary>
    Public Event MainMenuClick(ByVal Index As Integer)

    Private Sub MainMenu4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Applies the Office2007 look first, so the tree is styled even when no stored UIStyle
        ' exists.
        TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.Office2007)
        TreeControl1.GroupBackColor = SystemColors.Window
        TreeControl1.BackColor = SystemColors.Window
        TreeControl1.VerticalScrollbar = Crownwood.DotNetMagic.Controls.ScrollVisibility.Always
        TreeControl1.HorizontalScrollbar = Crownwood.DotNetMagic.Controls.ScrollVisibility.Never
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        ' Subscribes after the current style is applied; each later OnSetStyle call restyles the
        ' tree through Style.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub


    ''' <summary>
    ''' Chooses a look by case-sensitive prefix, tested in order. For example, "Silver" matches
    ''' "Sil" and gets OfficeXP on Gainsboro, while "IDE" gets Whidbey on ControlLight with an
    ''' 8-point Verdana group font. Text matching no prefix keeps the previous look. Load calls this
    ''' only with non-empty text.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.Office2007)
            TreeControl1.GroupBackColor = SystemColors.Window
            TreeControl1.BackColor = SystemColors.Window
        ElseIf Style.StartsWith("ID") Then
            TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.Whidbey)
            TreeControl1.GroupFont = New Font("Verdana", 8)
            TreeControl1.GroupBackColor = SystemColors.ControlLight
            TreeControl1.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.OfficeXP)
            TreeControl1.GroupBackColor = Color.Gainsboro
            TreeControl1.BackColor = Color.Gainsboro
        ElseIf Style.StartsWith("Bla") Then
            TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.IDE)
            TreeControl1.GroupBackColor = Color.Silver
            TreeControl1.BackColor = Color.Silver
        End If
        ' These settings apply after every branch, and also when no prefix matched. ExpandAll
        ' leaves every group open, so every node stays visible to click.
        TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.InGroupBox
        TreeControl1.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.None
        TreeControl1.GroupBorderStyle = Crownwood.DotNetMagic.Controls.GroupBorderStyle.None
        TreeControl1.ExpandAll()
    End Sub

    ''' <summary>
    ''' Each toolstrip item passes one enumMainMenu value to the shared Form1 instance, which opens
    ''' that view.
    ''' </summary>
    Private Sub FindClientsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindClientsToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.Clients)
    End Sub

    Private Sub FindCandidatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindCandidatesToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.Candidates)
    End Sub

    Private Sub FindCompaniesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindCompaniesToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.Companies)
    End Sub

    Private Sub FindVacanciesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindVacanciesToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.Vacancies)
    End Sub

    Private Sub LookupCVsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LookupCVsToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.LookupCVs)
    End Sub

    ''' <summary>
    ''' Acts on mouse-down rather than on selection, so the node under the pointer runs its action
    ''' straight away.
    ''' </summary>
    Private Sub TreeControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeControl1.MouseDown
        Try
            ' Only the Y coordinate is used, so this finds the row under the pointer at any
            ' horizontal position.
            Dim nodeObj As Crownwood.DotNetMagic.Controls.Node = TreeControl1.GetNodeAt(e.Y)

            If nodeObj Is Nothing Then
                Exit Try
            End If

            ' A right click only clears the selection and runs no action.
            If e.Button = MouseButtons.Right Then
                nodeObj.Deselect()
                Exit Try
            End If

            ' Converts to node-relative coordinates. Only clicks from 20 to 135 pixels across act,
            ' so p.X = 10 is ignored and p.X = 100 runs the action.
            Dim p As Point = TreeControl1.ClientPointToNode(New Point(e.X, e.Y))
            If p.X < 20 Or p.X > 135 Then
                Exit Try
            End If

            ' Image indexes 1 to 22 each map to one action; any other index does nothing but still
            ' reaches the deselect below.
            Select Case nodeObj.ImageIndex
                Case 1
                    RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Clients", 1)
                Case 2
                    RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)
                Case 3
                    RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Vacancies", 3)
                Case 4

                    ' Opens the search form, then builds and runs an all-companies search in it.
                    Cursor.Current = Cursors.WaitCursor
                    Dim objSearchForm As SearchGUI = RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search")

                    ' The search gets a fresh key. Its SearchString "Companies1" equals the Name
                    ' of the item built below. TeamCode stays empty unless team access rules
                    ' exist.
                    Dim searchObj As New Search With {
                        .SearchId = RSObjectModel.Application.Factory.GetStringKey,
                        .Name = "All Companies",
                        .SearchTable = "Companies",
                        .SearchFor = "Companies",
                        .Access = "Desktop",
                        .SearchString = "Companies1",
                        .TeamCode = ""}
                    If Not RRdata.TeamAccessRules Is Nothing Then
                        searchObj.TeamCode = RRdata.TeamAccessRules.GetTeamCode
                    End If
                    ' The order matters: add the search, add its item (linked by SearchId), make
                    ' it active, signal the update, then run it.
                    objSearchForm.Controller.Searches.Add(searchObj)

                    ' The single criterion reads CompanyId StartsWith "%". Its SearchString is the
                    ' three parts joined by spaces: "CompanyId StartsWith %".
                    Dim si2 As New SearchItem2 With {
                        .Name = "Companies1",
                        .SearchItemId = RSObjectModel.Application.Factory.GetStringKey,
                        .SearchId = searchObj.SearchId,
                        .SearchType = "Properties",
                        .SearchField = "CompanyId",
                        .Oper = "StartsWith",
                        .StringValue = "%",
                        .Index = 1,
                        .IncludeInSearch = True,
                        .SearchString = "CompanyId" & " " & "StartsWith" & " " & "%"}
                    objSearchForm.Controller.SearchItems.Add(si2)
                    objSearchForm.Controller.ActiveSearch = searchObj
                    objSearchForm.Controller.SearchUpdated()
                    objSearchForm.Controller.RunSearch(searchObj)
                Case 5
                    ' Clients and candidates share the Contact2 form; the RRModule value tells
                    ' them apart.
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Client", "", RRModule.Clients)
                Case 6
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
                Case 7
                    RRdata.DisplayForms.ShowForm(GetType(Company2), "New Company", "")
                Case 8
                    Cursor.Current = Cursors.WaitCursor
                    RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search")
                    Cursor.Current = Cursors.Default
                Case 9
                    RRdata.DisplayForms.ShowForm(GetType(CallList), "Sales Calls")
                Case 10
                    RRdata.DisplayForms.ShowForm(GetType(PendingCvs2), "CVs Pending")
                Case 11
                    RRdata.DisplayForms.ShowForm(GetType(Placements2), "Placements")
                Case 12
                    RRdata.DisplayForms.ShowForm(GetType(Interviews2), "Interview List")
                Case 13
                    RRdata.DisplayForms.ShowForm(GetType(WDSSearch2), "CV Search")
                Case 14 'CV Lookup
                    RaiseEvent MainMenuClick(3)
                Case 15
                    RRdata.DisplayForms.ShowForm(GetType(OutLookInterface), "Outlook")
                Case 16
                    RRdata.DisplayForms.ShowForm(GetType(AddCV2), "Add CVs")
                Case 17 'Day View
                    ' Day view, week view and tasks all open the same diary form, passing 0, 1 and
                    ' 3 to its ShowForm.
                    Dim idedObj As IDEDiary = RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary")
                    idedObj.ShowForm(0)
                Case 18 'Week view
                    Dim idedObj As IDEDiary = RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary")
                    idedObj.ShowForm(1)
                Case 19
                    Dim objcallbacks As CallBacks = RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs")
                Case 20 'Tasks
                    Dim idedObj As IDEDiary = RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary")
                    idedObj.ShowForm(3)
                Case 21 'Whiteboard
                    RRdata.DisplayForms.ShowForm(GetType(Whiteboard), "Whiteboard")
                Case 22 'Search
                    ' Opens modally and is disposed once the dialog closes.
                    Dim objMiniSearch As New MiniSearch
                    objMiniSearch.ShowDialog()
                    objMiniSearch.Dispose()
                Case Else

            End Select
            ' Runs after every action, but not when an Exit Try above skipped ahead.
            nodeObj.Deselect()
            Me.TreeControl1.ResumeLayout()
            Me.TreeControl1.ExpandAll()
        Catch ex As Exception
            ' Shows the full exception text, stack trace included.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the candidates view first, then shows the quick search modally and disposes it
    ''' afterwards.
    ''' </summary>
    Private Sub CandidateQuickSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CandidateQuickSearchToolStripMenuItem.Click
        Form1.FormObj.ShowForm(Form1.enumMainMenu.Candidates)
        Dim objQuickSearch As New QuickSearch
        objQuickSearch.ShowDialog()
        objQuickSearch.Dispose()
    End Sub
End Class
