' Hosts a call-back list next to personal, log and CV panels, and passes ribbon commands to a
' shared SalesController. The constructor makes a BusinessComponent the active document's data
' object and keeps its DataSet, so the save and close paths can test for pending changes. The Load
' handler builds a tabbed layout: one leaf shows the call-back list with its tab strip hidden, and
' a nested sequence holds a Personal leaf and a Log/CV leaf. Most ribbon handlers only delegate to
' Controller or to the call-back list. CloseQuery must be the last call, because CloseDown
' disposes and clears the fields those handlers use.
Imports Crownwood.DotNetMagic.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Public Class CallBacks

    Inherits Form
    Dim seq1 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Private WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Dim leaf1, leaf2, leaf3 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Dim seq2 As Crownwood.DotNetMagic.Controls.TabGroupSequence

    Dim tab As Crownwood.DotNetMagic.Controls.TabPage
    Dim personalTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim CVPanel1 As CVPanel
    Dim fd As CallBackList
    Dim DataSource As New BusinessComponent
    ''' <summary>
    ''' The DataSet is taken from DataSource once; its HasChanges decides whether CloseQuery and the
    ''' save button actually call Save.
    ''' </summary>
    Dim dsData As System.Data.DataSet
    Public Controller As New SalesController
    Dim currentUser As String

    Dim Personal As DalroNor
    Dim Logs As LogPanel

    ''' <summary>
    ''' InitializeComponent has to run first, because the ribbon item BarButtonItem1 is used at the
    ''' end of the constructor.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        RSObjectModel.Application.ActiveDocument.DataObject = DataSource
        dsData = DataSource.GetDataSet
        DataSource.ParentObject = Me
        Personal = New DalroNor
        currentUser = RSObjectModel.Application.LoginName
        ' The user button starts out showing the login name; its click handler can replace it with
        ' another user.
        BarButtonItem1.Caption = currentUser
    End Sub

    Private Sub CallBacks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The layout is rebuilt from an empty root. Element 0 of the root sequence is used as the
        ' leaf that holds the call-back list.
        TabbedGroups1.RootSequence.Clear()
        TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Vertical
        seq2 = TabbedGroups1.RootSequence.AddNewSequence
        seq1 = TabbedGroups1.RootSequence(0)
        TabControl1 = seq1.TabControl
        TabControl1.HideTabsMode = HideTabsModes.HideAlways
        leaf1 = seq2.AddNewLeaf
        leaf2 = seq2.AddNewLeaf
        leaf1.Tag = 1
        leaf2.Tag = 2
        ' Space splits the nested sequence between the Personal leaf (41) and the Log/CV leaf
        ' (59).
        leaf1.Space = 41
        leaf2.Space = 59

        fd = New CallBackList
        tab = New Crownwood.DotNetMagic.Controls.TabPage("CallBacks", fd)
        tab.Tag = 2
        seq1.TabPages.Add(tab)

        Logs = New LogPanel(0)

        CVPanel1 = New CVPanel(Controller)

        leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Log", Logs))
        leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("CV", CVPanel1))
        ' The personal panel is switched to read-only before it is added. personalTab is kept so
        ' CloseDown can detach and dispose it.
        Personal.PartForm()
        Personal.OnReadOnly()
        personalTab = leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Personal", Personal))

        ' After the nested sequence and root get their space values, Reposition applies the new
        ' sizes.
        seq2.Space = 36
        TabbedGroups1.RootSequence.Space = 64
        TabbedGroups1.RootSequence.Reposition()
    End Sub

    ''' <summary>
    ''' Both contact-type checks are cleared before the controller shows the record with this Id.
    ''' </summary>
    Public Sub ShowCallBackItem(ByVal Id As String)
        BarCheckItem1.Checked = False
        BarCheckItem2.Checked = False
        Controller.ShowCallBackRecord(Id)
    End Sub

    ''' <summary>
    ''' A value of 1 selects item 1 and a value of 2 selects item 2; any other value leaves both
    ''' unchecked. PerformClick comes before Checked is forced True, so the item ends up checked
    ''' whatever the click did to it.
    ''' </summary>
    Public Sub SetContactType(ByVal descrip As Integer)
        BarCheckItem1.Checked = False
        BarCheckItem2.Checked = False

        Select Case descrip
            Case 1
                BarCheckItem1.PerformClick()
                BarCheckItem1.Checked = True
            Case 2
                BarCheckItem2.PerformClick()
                BarCheckItem2.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' If PersonalViewsOnly is set, the user explorer never opens and currentUser is reset to the
    ''' login name. Otherwise only an OK result changes the caption and tells the controller. Errors
    ''' go to a message box, and the explorer is disposed in Finally.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim us As UsersExplorer = Nothing

        If RRdata.PersonalViewsOnly Then
            currentUser = RSObjectModel.Application.LoginName
            Return
        End If

        Try
            us = CType(RSObjectModel.Application.Factory, Factory).GetUsersExplorer
            If us.ShowDialog() = Windows.Forms.DialogResult.OK Then
                currentUser = us.SelectedUser
                BarButtonItem1.Caption = currentUser
                Controller.CallBackUserChanged(currentUser)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If us IsNot Nothing Then us.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Items 1 and 2 exclude each other: checking one unchecks the other. Unchecking an item calls
    ''' nothing.
    ''' </summary>
    Private Sub BarCheckItem1_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem1.CheckedChanged
        If BarCheckItem1.Checked Then
            BarCheckItem2.Checked = False
            Controller.SelectClients()
        End If
    End Sub

    Private Sub BarCheckItem2_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem2.CheckedChanged
        If BarCheckItem2.Checked Then
            BarCheckItem1.Checked = False
            Controller.SelectCandidates()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the date filters below, this item leaves the candidates check (item 2) alone.
    ''' </summary>
    Private Sub BarCheckItem5_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem5.CheckedChanged
        If BarCheckItem5.Checked Then
            Controller.Previous()
        End If
    End Sub

    ''' <summary>
    ''' Each date-range item clears the candidates check (item 2) before asking the controller for
    ''' its range.
    ''' </summary>
    Private Sub BarCheckItem6_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem6.CheckedChanged
        If BarCheckItem6.Checked Then
            BarCheckItem2.Checked = False
            Controller.Today()
        End If
    End Sub

    Private Sub BarCheckItem7_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem7.CheckedChanged
        If BarCheckItem7.Checked Then
            BarCheckItem2.Checked = False
            Controller.ThisWeek()
        End If
    End Sub

    Private Sub BarCheckItem8_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem8.CheckedChanged
        If BarCheckItem8.Checked Then
            BarCheckItem2.Checked = False
            Controller.ThirtyDays()
        End If
    End Sub

    Private Sub BarCheckItem9_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem9.CheckedChanged
        If BarCheckItem9.Checked Then
            BarCheckItem2.Checked = False
            Controller.ListAll()
        End If
    End Sub

    ''' <summary>
    ''' ShowDate receives DaySelected only when the selector returns OK. On cancel the item stays
    ''' checked but the controller is not called.
    ''' </summary>
    Private Sub BarCheckItem10_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem10.CheckedChanged
        If BarCheckItem10.Checked Then
            BarCheckItem2.Checked = False
            Dim ds As DateSelector = Nothing
            Try
                ds = New DateSelector

                If ds.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Controller.ShowDate(ds.DaySelected)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                If ds IsNot Nothing Then ds.Dispose()
            End Try
        End If
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Controller.MoveCallBacks()
    End Sub

    Private Sub BarButtonItem3_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        Controller.UpArrow()
    End Sub

    Private Sub BarButtonItem4_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        Controller.DownArrow()
    End Sub

    Private Sub BarButtonItem5_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        Controller.DeleteItem()
    End Sub

    Private Sub BarButtonItem6_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        Controller.PrintList()
    End Sub

    ''' <summary>
    ''' The history size is 100 or 1000, depending on which item was checked last. Unchecking an
    ''' item keeps the previous value.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarCheckItem3.CheckedChanged
        If BarCheckItem3.Checked Then Controller.History = 100
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarCheckItem4.CheckedChanged
        If BarCheckItem4.Checked Then Controller.History = 1000
    End Sub

    ''' <summary>
    ''' EndEdits pushes pending edits into dsData before HasChanges is tested. The diary tables are
    ''' updated whether or not there are changes. When no exception escapes, the method returns
    ''' True, so it never itself refuses the close.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        DataSource.EndEdits()
        RRdata.DiaryData.UpdateTables(True)

        If dsData.HasChanges Then
            DataSource.Save()
        End If

        CloseDown()
        Return True
    End Function

    ''' <summary>
    ''' For each tab page, the hosted control is detached before the page is disposed, and the
    ''' call-back list is then disposed on its own. Controller and DataSource are released here, so
    ''' no handler may run afterwards. The status bar is finally set back to "Ready".
    ''' </summary>
    Private Sub CloseDown()
        DataSource.CloseForms()
        seq1.TabPages.Clear()
        tab.Control = Nothing
        tab.Dispose()
        tab = Nothing
        fd.Dispose()
        fd = Nothing
        personalTab.Control = Nothing
        personalTab.Dispose()
        personalTab = Nothing

        Controller = Nothing

        DataSource.Dispose()
        DataSource = Nothing
        RibbonControl1.Dispose()
        TabbedGroups1.Dispose()

        If Not CVPanel1 Is Nothing Then
            CVPanel1.Dispose()
        End If

        fd = Nothing
        CVPanel1 = Nothing
        CVPanel1 = Nothing
        Personal = Nothing
        Logs = Nothing
        RSObjectModel.Application.ShowStatus(Me, "Ready")
    End Sub

    ''' <summary>
    ''' Save runs only when dsData has changes, so no message appears when nothing changed. The wait
    ''' cursor is set just before Save and is restored in Finally, even when Save throws.
    ''' </summary>
    Private Sub BarButtonItem9_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        Try
            DataSource.EndEdits()
            If dsData.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                DataSource.Save()
                Windows.Forms.MessageBox.Show("Changes Saved")
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The selected call-back entries are emailed by the list control itself.
    ''' </summary>
    Private Sub BarButtonItem10_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        fd.EmailSelected()
    End Sub

    ''' <summary>
    ''' The form opens modally and is disposed once it closes.
    ''' </summary>
    Private Sub BarButtonItem11_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        Dim nocb As NoCallBacks = New NoCallBacks

        nocb.ShowDialog()
        nocb.Dispose()
    End Sub

    Private Sub BarButtonItem7_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        fd.TextSelected()
    End Sub

    Private Sub BarButtonItem8_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        fd.EmailSelected()
    End Sub


    ''' <summary>
    ''' The overdue filter follows the same pattern as the other date filters: it clears item 2
    ''' first.
    ''' </summary>
    Private Sub BarCheckItem11_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem11.CheckedChanged
        If BarCheckItem11.Checked Then
            BarCheckItem2.Checked = False
            Controller.Overdue()
        End If
    End Sub

    ''' <summary>
    ''' Clears item 2 and then asks the controller for its previous-30-days range.
    ''' </summary>
    Private Sub BarCheckItem12_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem12.CheckedChanged
        If BarCheckItem12.Checked Then
            BarCheckItem2.Checked = False
            Controller.Prev30Days()
        End If
    End Sub
End Class
