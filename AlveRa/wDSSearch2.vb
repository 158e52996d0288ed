''' <summary>
''' Hosts several panels in a tabbed layout and passes toolbar actions to one shared SearchControl.
''' The constructor creates that controller and the panels, and publishes the controller on the
''' active document. Load either builds a default layout or restores a saved layout file, then
''' attaches each panel to its page by title. The controller asks for a page by title through its
''' OnShowTab event, which the form resolves by walking the leaves. CloseQuery must run before the
''' form is discarded: it unhooks handlers, offers to save pending changes, and disposes the
''' controller and the tab container.
''' </summary>
Public Class WDSSearch2
    Private seq1 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private seq2 As Crownwood.DotNetMagic.Controls.TabGroupSequence
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Private WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Private leaf1, leaf2, leaf3 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private SearchAssist As SearchAssistant
    Private Results As CVResults
    Private Searches As CVSearches
    Private docsPanel As ShowCVPanel
    Private browserPanel As ShowInBrowser
    Dim CVSControl As SearchControl
    Dim doc As RSObjectModel.Document

    Public Sub New()
        InitializeComponent()
        Me.CVSControl = New SearchControl
        ' The controller is placed on the active document before Load runs, so this needs an
        ' ActiveDocument to exist when the form is constructed.
        RSObjectModel.Application.ActiveDocument.DataObject = CVSControl
        SearchAssist = New SearchAssistant
        Results = New CVResults
        Searches = New CVSearches
        docsPanel = New ShowCVPanel
        browserPanel = New ShowInBrowser
    End Sub
    Private Sub WDSSearch2_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        ' With no saved layout file, a default layout is built: one leaf on the left for results,
        ' and on the right a sequence of two leaves.
        If Not IO.File.Exists(RRdata.ConfigObject.DataFolder & "\CVSLayout.xml") Then
            TabbedGroups1.RootSequence.Clear()
            TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Horizontal
            seq2 = TabbedGroups1.RootSequence.AddNewSequence()
            ' The cast expects index 0 of the root to still be a leaf after Clear and
            ' AddNewSequence; if it is not, CType throws InvalidCastException.
            seq1 = CType(TabbedGroups1.RootSequence(0), Crownwood.DotNetMagic.Controls.TabGroupLeaf)
            TabControl1 = seq1.TabControl
            TabControl1.Apply2007ClearType = True
            TabControl1.ShowClose = False
            leaf1 = seq2.AddNewLeaf()
            leaf2 = seq2.AddNewLeaf()
            Dim page0 As New Crownwood.DotNetMagic.Controls.TabPage("Search Results", Results)
            page0.Tag = 1
            seq1.TabPages.Add(page0)
            leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Docs", docsPanel))
            leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Others", browserPanel))
            leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Search Assistant", SearchAssist))
            leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("My Searches", Searches))
            ' Selecting by title depends on the title strings matching exactly, the same strings
            ' the restore branch and OnShowTab search for.
            leaf1.TabPages("Search Assistant").Selected = True
            ' These split the right-hand sequence between its two leaves, 80 parts to the
            ' assistant leaf and 20 to the searches leaf.
            leaf1.Space = 80
            leaf2.Space = 20
        Else
            TabbedGroups1.LoadConfigFromFile(RRdata.ConfigObject.DataFolder & "\CVSLayout.xml")
            ' The saved file is written with SaveControls off, so restored pages carry titles but
            ' no panels; each page is rebound here by title, and pages with other titles keep no
            ' panel.
            Dim Leaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf
            While Leaf IsNot Nothing
                For Each page As Crownwood.DotNetMagic.Controls.TabPage In Leaf.TabPages
                    Select Case page.Title
                        Case "Search Assistant"
                            page.Control = SearchAssist
                            page.Selected = True
                            ' leaf1 is assigned only here in this branch, so a restored layout
                            ' must contain a "Search Assistant" page; the code after the If reads
                            ' leaf1.TabControl.
                            leaf1 = Leaf
                        Case "My Searches"
                            page.Control = Searches
                        Case "Docs"
                            page.Control = docsPanel
                        Case "Others"
                            page.Control = browserPanel
                        Case "Search Results"
                            page.Control = Results
                    End Select
                Next
                Leaf = TabbedGroups1.NextLeaf(Leaf)
            End While
        End If

        CVSControl.TabWidth = leaf1.TabControl.Width
        ' With the tab strip always hidden, pages in this leaf can be switched only from code, for
        ' example through OnShowTab.
        leaf1.TabControl.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        ' Copies the initial checkbox state; later changes reach the controller through the
        ' CheckedChanged handler.
        CVSControl.ShowInBrowser = BarCheckItem3.Checked
        AddHandler CVSControl.OnShowTab, AddressOf OnShowTab
        AddHandler BarCheckItem3.CheckedChanged, AddressOf CheckBox3_CheckedChanged
    End Sub
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    Private Sub Style(ByVal Style As String)
        ' Style names are matched by prefix, as the other screens do. Anything unmatched keeps
        ' Office2007Blue.
        If Style.StartsWith("ID") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Plain
        ElseIf Style.StartsWith("Si") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Silver
        ElseIf Style.StartsWith("Bl") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Black
        Else
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Blue
        End If
    End Sub
    Private Sub Button1_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        ' Blank or whitespace-only input is ignored; "  java " is trimmed and searched as "java".
        If BarEditItem1.EditValue IsNot Nothing AndAlso Not BarEditItem1.EditValue.Trim = "" Then
            ' Both options are set before QuickSearch so the search runs with the current checkbox
            ' and text.
            CVSControl.UseCVDatabase = BarCheckItem1.Checked
            CVSControl.SearchString = BarEditItem1.EditValue.Trim
            CVSControl.QuickSearch()
        End If
    End Sub


    Private Sub Button3_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        CVSControl.ShowTab("Search Assistant")
    End Sub

    Private Sub Button2_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        CVSControl.CreateCandidate()
    End Sub
    ''' <summary>
    ''' Leaves are walked in layout order and the first page whose title matches is selected; later
    ''' duplicates are never reached, and an unknown title changes nothing.
    ''' </summary>
    Private Sub OnShowTab(ByVal name As String)
        Dim Leaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf
        While Leaf IsNot Nothing
            For Each page As Crownwood.DotNetMagic.Controls.TabPage In Leaf.TabPages
                If page.Title = name Then
                    page.Selected = True

                    Exit Sub
                End If
            Next
            Leaf = TabbedGroups1.NextLeaf(Leaf)
        End While
    End Sub
    Private Sub Button5_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        CVSControl.ClearSearch()
    End Sub

    Private Sub Button6_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        CVSControl.OpenSelectedInWord()
    End Sub
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem3.CheckedChanged
        CVSControl.ShowInBrowser = BarCheckItem3.Checked
    End Sub
    Private Sub Button7_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        CVSControl.ShowForm()
    End Sub
    Public Function CloseQuery() As Boolean
        ' Removing the handler on the application-wide event stops it from holding a reference to
        ' this form after closing.
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler CVSControl.OnShowTab, AddressOf OnShowTab
        ' The prompt appears only when the data set has pending changes; answering No discards
        ' them.
        If CVSControl.GetDataSet.HasChanges() Then
            If MessageBox.Show("Do you want to save the searches ?", "Save CV Searches", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                CVSControl.SaveChanges()
            End If
        End If
        ' Temp files are deleted while the controller is still alive; it is disposed right after.
        CVSControl.DeleteTempFiles()
        CVSControl.Dispose()
        TabbedGroups1.Dispose()
        ' Always returns True, so closing is never cancelled, even when the user declines to save.
        Return True
    End Function

    Private Sub Button9_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        CVSControl.RemoveSelected()
    End Sub

    Private Sub Button8_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        CVSControl.ExtractEmails()
    End Sub

    Private Sub Button10_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        ' Only the layout is written, not the hosted controls, which is why Load attaches panels
        ' by title.
        TabbedGroups1.SaveControls = False
        TabbedGroups1.SaveConfigToFile(RRdata.ConfigObject.DataFolder & "\CVSLayout.xml")
    End Sub

    Private Sub Button11_Activate(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        If IO.File.Exists(RRdata.ConfigObject.DataFolder & "\CVSLayout.xml") Then
            ' Only the file is removed; the current layout stays until Load runs again and finds
            ' no file, building the default.
            IO.File.Delete(RRdata.ConfigObject.DataFolder & "\CVSLayout.xml")
            MessageBox.Show("Close and re-open the form to see the default layout")
        End If
    End Sub
End Class
