' Wires the business data source into the active document, builds the search screen's panels and
' arranges them in tabbed groups. The panels and the SearchController share state, since the
' controller keeps the same ShortList, SearchResults and results tab that appear in the tabs.
' After the layout and Setup, the form subscribes to controller, data source, ribbon and tab
' events. Rows in the settings table then decide which ribbon items show, and whether the delete
' group is enabled, based on a PIN setting and the current user's AllowDelete flag.
Imports AlveRa.Reports
Imports System.ServiceProcess
Imports Crownwood.DotNetMagic.Controls
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports AutomationObjectModel
Imports RSDatasave2
Imports RSFunctions2
Imports ComponentFactory.Krypton.Toolkit
Imports CryptoRandom
Imports Crownwood.DotNetMagic.Common
Imports System.Data.SqlClient

Partial Public Class SearchGUI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Must be assigned before the form loads, because SearchGUI_Load dereferences it right away.
    ''' </summary>
    Private DataSource As BusinessComponent
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItem30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem32 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem33 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem34 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup22 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup23 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup24 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup25 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup26 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup27 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup28 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem35 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem38 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem39 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup29 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPage9 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup30 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem40 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem41 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TabbedGroups1 As Crownwood.DotNetMagic.Controls.TabbedGroups
    Friend WithEvents BarButtonItem42 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem15 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem43 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem44 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup31 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem45 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup32 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
#End Region

    ''' <summary>
    ''' Filled from DataSource.GetDataSet during load.
    ''' </summary>
    Dim dsData As DataSet
    Dim firstLeaf As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Dim leaf1, leaf3 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Dim addInLeaf As TabGroupLeaf
    Dim seq1, seq2 As TabGroupSequence
    Dim sectors As SectorsPanel
    Dim candsList As ShortClientList
    Dim Logs As LogPanel
    Dim Skills As Skills
    Dim Personal As DalroNor
    Dim CVPanel1 As CVPanel
    Dim objNotes As ContactNotes
    Dim ShortList1 As ShortList
    Dim SearchSelection As SelectSearch
    Public SearchResults1 As SearchResults2
    ''' <summary>
    ''' Must be set before load, because load assigns its ShortList, SearchResults, ResultsTab and
    ''' SelectedSector and subscribes to its events.
    ''' </summary>
    Public Controller As SearchController
    Private searcher As SearchEngine
    ''' <summary>
    ''' Taken from the trimmed StrValue1 of settings row 272; left Nothing or empty, it keeps
    ''' RibbonPageGroup32 disabled.
    ''' </summary>
    Private pinCode As String

    Private Sub SearchGUI_Load(sender As Object, e As EventArgs)
        Try
            Me.ShowInTaskbar = False
            Me.MinimizeBox = False

            ' Makes this form's data source the active document's data object and gives the data
            ' source a back reference to the form.
            RSObjectModel.Application.ActiveDocument.DataObject = DataSource
            DataSource.ParentObject = Me
            dsData = DataSource.GetDataSet
            Controller.SelectedSector = ""
            searcher = New SearchEngine
            Logs = New LogPanel(0)
            SearchSelection = New SelectSearch()
            Personal = New DalroNor
            Personal.PartForm()

            ShortList1 = New ShortList()
            ' The controller holds the same ShortList instance that the Shortlist tab shows, so
            ' both work on one list.
            Controller.ShortList = ShortList1
            objNotes = New ContactNotes("Contacts")
            objNotes.OnReadOnly()
            SearchResults1 = New SearchResults2
            Controller.SearchResults = SearchResults1
            ' Built after the controller's ShortList and SearchResults are assigned, so the panel
            ' gets a controller that already carries both.
            CVPanel1 = New CVPanel(Controller)

            Skills = New Skills
            Skills.DisableDelete()
            sectors = New SectorsPanel
            candsList = New ShortClientList
            ' A default layout is built only when SetLayout returns False.
            If SetLayout() = False Then
                TabbedGroups1.RootSequence.Clear()
                TabbedGroups1.RootDirection = LayoutDirection.Vertical
                ' Sets up two sequences stacked vertically: the search panes go in seq1 and the
                ' detail panes in seq2.
                seq1 = TabbedGroups1.RootSequence.AddNewSequence()
                seq2 = TabbedGroups1.RootSequence.AddNewSequence()

                firstLeaf = seq1.AddNewLeaf()
                TabControl1 = firstLeaf.TabControl
                TabControl1.Apply2007ClearType = True
                TabControl1.ShowClose = False
                firstLeaf.Space = 100

                leaf1 = seq2.AddNewLeaf()

                ' Splits the space 63 to 37 between the search area and the detail area.
                seq1.Space = 63
                seq2.Space = 37
                TabbedGroups1.RootSequence.RemoveAt(0, False, True)
                TabbedGroups1.RootSequence.Reposition()
                seq2.Reposition()
                Dim tpSearches As New TabPage("Searches List", SearchSelection)
                firstLeaf.TabPages.Add(tpSearches)
                Dim tpResults As New TabPage("Search Results", SearchResults1)
                ' The controller keeps a reference to the results page, so it can reach that tab
                ' later; the Tag marks the page with the value 1.
                Controller.ResultsTab = tpResults
                tpResults.Tag = 1
                firstLeaf.TabPages.Add(tpResults)

                leaf1.TabPages.Add(New TabPage("Personal", Personal))
                leaf1.TabPages.Add(New TabPage("Notes", objNotes))
                leaf1.TabPages.Add(New TabPage("Shortlist", ShortList1))
                leaf1.TabPages.Add(New TabPage("Sectors", sectors))
                leaf1.TabPages.Add(New TabPage("Key Skills", Skills))
                leaf1.TabPages.Add(New TabPage("Client List", candsList))
                leaf1.TabPages.Add(New TabPage("CV", CVPanel1))
                leaf1.TabPages.Add(New TabPage("Logs", Logs))
                addInLeaf = leaf3
                leaf1.Space = 100
                seq2.Reposition()
            End If
            Setup()

            ' Handlers are attached only after the layout and Setup, so events raised before this
            ' point reach none of these methods.
            AddHandler Controller.ShowResultsPanel, AddressOf OnShowResults
            AddHandler TabbedGroups1.PageChanged, AddressOf TabbedGroups1_PageChanged
            AddHandler Controller.ShowTabForm, AddressOf ShowTab

            AddHandler DataSource.OnOpenContact, AddressOf OnOpenContact
            AddHandler RibbonControl1.SelectedPageChanging, AddressOf Ribbon1_SelectedTabChanged

            AddHandler TabbedGroups1.PageCloseRequest, AddressOf OnTabPageCloseRequest

            AddHandler BarEditItem9.EditValueChanged, AddressOf BarEditItem9_SelectedValueChanged

            ' If any settings row has Id 237, BarCheckItem15 is hidden and unchecked; otherwise it
            ' keeps its designer state.
            If RRdata.dtSettings.Select().Count(Function(p) p("Id") = 237) > 0 Then
                Me.BarCheckItem15.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                Me.BarCheckItem15.Checked = False

            End If

            ' BarButtonItem42 is shown only when a settings row with Id 251 exists; otherwise it
            ' is hidden.
            If RRdata.dtSettings.Select().Count(Function(p) p("Id") = 251) > 0 Then
                Me.BarButtonItem42.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                Me.BarButtonItem42.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

            Dim oSettings As DataRow()
            oSettings = RRdata.dtSettings.Select("Id=272")

            If oSettings.Length > 0 Then
                pinCode = oSettings(0)("StrValue1").ToString.Trim

                ' Rows.Find looks up the current user by the table's primary key value
                ' RRdata.userId.
                Dim oUserRow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)

                ' This branch can only enable RibbonPageGroup32 and never disables it; a null
                ' AllowDelete or a False value leaves the group in whatever state it already had.
                If oUserRow.IsNull("AllowDelete") = False Then
                    Dim allowDelete As Boolean = oUserRow("AllowDelete")

                    If allowDelete = True Then
                        Me.RibbonPageGroup32.Enabled = True

                    End If
                End If
            End If

            ' Runs whether or not setting 272 exists. For example, a StrValue1 of only spaces
            ' trims to an empty string, so the group is disabled even for a user whose AllowDelete
            ' is True.
            If String.IsNullOrEmpty(pinCode) = True Then
                RibbonPageGroup32.Enabled = False
            End If

            ' Selected last, so the Personal page is the detail tab showing when the form opens.
            ShowTab("Personal")

            RSObjectModel.Application.ShowStatus(Me, "Ready")
        Catch ex As Exception
            ' Any exception skips the rest of the load, including event subscriptions and settings
            ' checks not yet reached, and shows the full exception text to the user.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
