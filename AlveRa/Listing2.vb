' Shows one list of clients, candidates or vacancies, chosen by the constructor's type, above a
' row of related panels: personal details, a log, and either a candidate shortlist or a client
' list with notes. The constructor creates the BusinessComponent and registers it as the active
' document's data object. Load merges the user's attachment rows into its data set, applies the UI
' style and builds the tabbed layout. Each list's SaveData event saves at once through OnSaveData.
' CloseQuery must run before the form goes: it decides whether to save, then CloseDown writes the
' changes, detaches handlers, disposes every panel and closes the form.
#Region " Imports "
Imports Crownwood.DotNetMagic.Controls
#End Region

Public Class Listing2

#Region "Fields"
    ''' <summary>
    ''' Created in the constructor and disposed and cleared in CloseDown, so nothing on this form
    ''' may use it after CloseDown.
    ''' </summary>
    Public DataSource As BusinessComponent

    ''' <summary>
    ''' Its HasChanges decides whether CloseQuery prompts, and its GetChanges is what CloseDown
    ''' writes.
    ''' </summary>
    Public dsData As DataSet

    ''' <summary>
    ''' The leaf that holds TabControl1, the upper list area; s2l1 to s2l3 are the three leaves of
    ''' the lower sequence.
    ''' </summary>
    Private s1l1 As TabGroupLeaf
    Private ListGroup As TabGroupSequence
    Private ShowContact As TabGroupSequence
    Private TabControl1 As TabControl

    Private vacancyLogTab As TabPage
    Private shortListTab As TabPage
    Private logsTab As TabPage
    Private notesTab As TabPage
    Private personalTab As TabPage
    Private statusTab As TabPage
    Private s2l1 As TabGroupLeaf
    Private s2l2 As TabGroupLeaf
    Private s2l3 As TabGroupLeaf

    ''' <summary>
    ''' 1 shows clients, 2 candidates and 3 vacancies; 3 also swaps the lower Log, ClientList and
    ''' Notes tabs for Vacancy Log and Candidate Shortlist.
    ''' </summary>
    Private iType As Integer
    ''' <summary>
    ''' Set by CloseQuery just before it calls CloseDown, which reads it to decide whether to write
    ''' dsData's changes.
    ''' </summary>
    Private bSaveChanges As Boolean = False
    ''' <summary>
    ''' Declared as Object, so CloseDown's dispose call on it is late bound.
    ''' </summary>
    Private Logs As Object
    Private Personal As DalroNor
    Private xClients As ListContacts
    Private xCandidates As ListContacts
    Private xVacancies As ListVacancies
    Private Notes As ContactNotes
    Private statusForm As ShortClientList
#End Region

#Region "Constructors"

    Public Sub New(ByVal Type As Integer)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        DataSource = New BusinessComponent()
        ' Registered before Load runs, so the application already sees this component as the
        ' document's data while the form is being built.
        RSObjectModel.Application.ActiveDocument.DataObject = DataSource
        iType = Type
    End Sub

#End Region

#Region "Methods"

    Private Sub Listing2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DataSource.ParentObject = Me
            dsData = DataSource.GetDataSet()

            ' The user id is converted to text and its single quotes doubled, so the value stays
            ' inside the quoted literal of the filter.
            Dim dtAtt As DataTable = RRdata.DataServer.SelectFromTable("Attachments", String.Format("Id = '{0}' AND Type = 3 AND (AttachmentType = 26 OR AttachmentType = 27)", Replace(Convert.ToString(RRdata.userId), "'", "''")))
            ' Merge matches tables by name, so the rows join dsData's "Attachments" table, or add
            ' one under that name.
            dtAtt.TableName = "Attachments"

            ' Marks the fetched rows as unchanged, so merging them does not make dsData.HasChanges
            ' true and trigger a save prompt on close.
            dtAtt.AcceptChanges()
            If dtAtt.Rows.Count > 0 Then
                dsData.Merge(dtAtt)

            End If
            ' Merge has already copied the rows into dsData, so the fetched table is no longer
            ' needed.
            dtAtt.Dispose()

            ' Set UI Style
            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
                Call Style(RSObjectModel.Application.UIStyle)
            End If

            ' Add handler to handle style selection
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

            ' Tabbed groups
            TabbedGroups1.RootSequence.Clear()
            TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Vertical

            ' Add inner sequence
            Dim innerSequence As TabGroupSequence = TabbedGroups1.RootSequence.AddNewSequence()

            ' Create a new group leaf
            s1l1 = CType(TabbedGroups1.RootSequence.Item(0), TabGroupLeaf)
            TabControl1 = s1l1.TabControl
            ' Tabs are never shown, so the visible list is switched only by setting Selected, as
            ' ShowTab and the Show methods do.
            TabControl1.HideTabsMode = HideTabsModes.HideAlways

            s2l1 = innerSequence.AddNewLeaf()
            s2l2 = innerSequence.AddNewLeaf()
            s2l3 = innerSequence.AddNewLeaf()

            ' Contact lists get log panel 0 and vacancies get panel 1; a type outside 1 to 3
            ' leaves Logs as Nothing and shows no list.
            Select Case iType
                Case 1
                    Logs = RSObjectModel.Application.Factory.GetLogPanel(0)
                    ShowClients()

                Case 2
                    Logs = RSObjectModel.Application.Factory.GetLogPanel(0)
                    ShowCandidates()

                Case 3
                    Logs = RSObjectModel.Application.Factory.GetLogPanel(1)
                    ShowVacancies()

            End Select

            ' Add me critters
            Personal = RSObjectModel.Application.Factory.GetDalroNor()
            Personal.PartForm()
            ' The personal panel is added for every type, always in the first lower leaf.
            personalTab = s2l1.TabPages.Add(New TabPage("Personal", Personal))

            If iType = 3 Then
                vacancyLogTab = s2l2.TabPages.Add(New TabPage("Vacancy Log", CType(Logs, Control)))
                shortListTab = s2l3.TabPages.Add(New TabPage("Candidate Shortlist", New ShortList()))
            Else
                statusForm = New ShortClientList
                Notes = New ContactNotes("Contacts")
                logsTab = s2l2.TabPages.Add(New TabPage("Log", CType(Logs, Control)))
                statusTab = s2l3.TabPages.Add(New TabPage("ClientList", statusForm))
                ' ClientList and Notes share the third leaf as two tabs.
                notesTab = s2l3.TabPages.Add(New TabPage("Notes", Notes))

            End If

            ' Each Space is a share of the parent sequence: the lower leaves split 41, 39 and 20,
            ' which sums to 100.
            s2l1.Space = 41
            s2l2.Space = 39
            s2l3.Space = 20
            innerSequence.Space = 30
            TabbedGroups1.RootSequence.Space = 70


            'add code back state here so that resizses work later :)
            TabbedGroups1.RootSequence.Reposition()
            innerSequence.Reposition()

        Catch ex As Exception
            ' Any failure reports the full exception text and leaves the form open with whatever
            ' layout was built so far.
            MessageBox.Show(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Handles the application's style selection event.
    ''' </summary>
    ''' <param name="source">Accepts an object.</param>
    ''' <param name="e">Holds the selected style name.</param>
    ''' <remarks></remarks>

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        'Handle action based upon selection
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Styles are matched by case-sensitive prefix, so "Office..." gives Office2007 blue; a name
    ''' with no matching prefix keeps the current style.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007
            TabbedGroups1.OfficeStyleNormal = OfficeStyle.Blue
        ElseIf Style.StartsWith("ID") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
            TabbedGroups1.IDE2005StyleSelected = IDE2005Style.Blue
        ElseIf Style.StartsWith("Si") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.VisualStudio
            TabbedGroups1.OfficeStyleNormal = OfficeStyle.Professional
        ElseIf Style.StartsWith("Bl") Then
            TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Command2007
        End If
    End Sub


    ''' <summary>
    ''' ShowTab(1) selects an existing Clients page if one is tagged 1; only otherwise is a new list
    ''' built, tagged, selected by its text and hooked to OnSaveData.
    ''' </summary>
    Private Sub ShowClients()
        Try
            If Me.ShowTab(1) = False Then

                xClients = New ListContacts(1)
                Dim cp As New TabPage("Clients", xClients) 'ClientList

                cp.Tag = 1
                TabControl1.TabPages.Add(cp)
                TabControl1.TabPages.Item("Clients").Selected = True

                AddHandler xClients.SaveData, AddressOf OnSaveData

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub ShowCandidates()
        Try
            If Me.ShowTab(2) = False Then

                xCandidates = New ListContacts(2)
                Dim cp As New TabPage("Candidates", xCandidates)

                cp.Tag = 2
                TabControl1.TabPages.Add(cp)
                TabControl1.TabPages.Item("Candidates").Selected = True
                AddHandler xCandidates.SaveData, AddressOf OnSaveData

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ShowVacancies()
        Try
            If Me.ShowTab(3) = False Then

                xVacancies = New ListVacancies
                Dim cp As New TabPage("Vacancies", xVacancies)

                cp.Tag = 2
                TabControl1.TabPages.Add(cp)
                TabControl1.TabPages.Item("Vacancies").Selected = True

                AddHandler xVacancies.SaveData, AddressOf OnSaveData

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Compares each page's Tag to the number late bound, selects the first page that matches and
    ''' returns True; it returns False if none match or the loop throws.
    ''' </summary>
    Private Function ShowTab(ByVal tag As Integer) As Boolean
        Try
            Dim tp As TabPage
            For Each tp In TabControl1.TabPages
                If tp.Tag = tag Then
                    tp.Selected = True
                    Return True
                End If
            Next
        Catch

        End Try

        Return False
    End Function


    ''' <summary>
    ''' Returns True whenever CloseDown has run and the form is closing, and False only when the
    ''' user cancels. EndEdits comes first so that pending edits count in HasChanges.
    ''' </summary>
    Public Function CloseQuery() As Boolean

        DataSource.EndEdits()
        If dsData.HasChanges = False Then
            bSaveChanges = False
            Call Me.CloseDown()
            CloseQuery = True
        Else
            Dim dtRow As DataRow
            ' The current user's row is found by primary key; a null UserStatus is set to 0 and
            ' the save prompt still follows.
            dtRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If dtRow.IsNull("UserStatus") Then
                dtRow("UserStatus") = 0
                dtRow.EndEdit()
            ElseIf CInt(dtRow.Item("UserStatus")) = 4 And Not CType(RSObjectModel.Application.Settings, Settings).CanGuestSaveChanges Then
                RSObjectModel.Application.ShowStatus(Me, "Changes cannot be saved for Guest user !")
                bSaveChanges = False
                Call Me.CloseDown()
                Return True
            End If
            Dim dr As DialogResult
            ' Defaults to Yes, so when QueryOnClose is off the changes are saved without asking.
            dr = System.Windows.Forms.DialogResult.Yes
            If RSObjectModel.Application.Settings.QueryOnClose Then
                dr = MessageBox.Show("Do you want to save changes ?", "Recruit Studio", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            ' Yes saves and closes, No closes without saving, and Cancel keeps the form open.
            Select Case dr

                Case DialogResult.Yes
                    bSaveChanges = True
                    Call Me.CloseDown()
                    CloseQuery = True
                Case DialogResult.No
                    bSaveChanges = False
                    Call Me.CloseDown()
                    CloseQuery = True
                Case DialogResult.Cancel
                    bSaveChanges = False
                    CloseQuery = False
            End Select
        End If

    End Function

    ''' <summary>
    ''' Saves through the business component straight away, apart from the close path, and shows a
    ''' status message.
    ''' </summary>
    Private Sub OnSaveData()
        DataSource.EndEdits()
        DataSource.Save()
        RSObjectModel.Application.ShowStatus(Me, "Data Saved")

    End Sub

    ' This closedown when user has had chance to save data
    Private Sub CloseDown()

        ' Changes are saved while DataSource is still live, then handlers are removed so that
        ' nothing calls into the disposed controls, and only then is everything disposed.
        Try
            DataSource.EndEdits()
            If bSaveChanges Then
                ' Only the changed rows from GetChanges are passed on; bSaveChanges is true only
                ' when HasChanges was true.
                RRdata.DataSave.SaveData(dsData.GetChanges)
            End If

            ' Without this, the application would keep calling Style on this form after
            ' TabbedGroups1 has been disposed.
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            If Not (xClients Is Nothing) Then
                RemoveHandler xClients.SaveData, AddressOf OnSaveData
            End If
            RemoveHandler Me.Load, AddressOf Listing2_Load
            If Not (xVacancies Is Nothing) Then
                RemoveHandler xVacancies.SaveData, AddressOf OnSaveData
            End If
            If Not (xCandidates Is Nothing) Then
                RemoveHandler xCandidates.SaveData, AddressOf OnSaveData
            End If
            DataSource.CloseObjects()

            Try
                ' Removes pages from the last one back, so the index stays valid, and disposes
                ' each page's control before the page itself.
                Do While TabControl1.TabPages.Count > 0
                    Dim tp As TabPage = TabControl1.TabPages(TabControl1.TabPages.Count - 1)
                    TabControl1.TabPages.Remove(tp)
                    tp.Control.Dispose()
                    tp.Control = Nothing
                    tp.Dispose()
                Loop
                ' This inner Try ignores disposal errors, so the personal panel, data and layout
                ' below are still released.
                If iType = 3 Then
                    vacancyLogTab.Control.Dispose()
                    vacancyLogTab.Control = Nothing
                    vacancyLogTab.Dispose()
                    vacancyLogTab = Nothing
                    shortListTab.Control.Dispose()
                    shortListTab.Control = Nothing
                    shortListTab.Dispose()
                    shortListTab = Nothing
                Else
                    logsTab.Control.Dispose()
                    logsTab.Control = Nothing
                    logsTab.Dispose()
                    logsTab = Nothing
                    statusTab.Control.Dispose()
                    statusTab.Control = Nothing
                    statusTab = Nothing
                    statusForm = Nothing

                    notesTab.Control.Dispose()
                    notesTab.Control = Nothing
                    notesTab.Dispose()
                    notesTab = Nothing
                End If

            Catch ex As Exception
            End Try

            ' The page is taken out of its leaf before its control and the page itself are
            ' disposed.
            s2l1.TabPages.Remove(personalTab)
            personalTab.Control.Dispose()
            personalTab.Control = Nothing
            personalTab.Dispose()
            personalTab = Nothing

            ' Each field is checked for Nothing before Dispose and then cleared, so a list type
            ' that was never created is skipped.
            If Not (Personal Is Nothing) Then
                Personal.Dispose()
            End If
            Personal = Nothing


            If Not (Logs Is Nothing) Then
                Logs.dispose()
            End If
            Logs = Nothing

            If Not (xClients Is Nothing) Then
                xClients.Dispose()
            End If
            xClients = Nothing
            If Not (xCandidates Is Nothing) Then
                xCandidates.Dispose()
            End If
            xCandidates = Nothing
            If Not (Notes Is Nothing) Then
                Notes.Dispose()
            End If
            Notes = Nothing

            If Not (xVacancies Is Nothing) Then
                xVacancies.Dispose()
            End If
            xVacancies = Nothing
            ' The business component is released after the controls that were bound to it are
            ' gone.
            DataSource.ActiveObject = Nothing
            DataSource.Dispose()
            DataSource = Nothing
            s2l1.Dispose()
            s2l2.Dispose()

            s2l3.Dispose()

            TabControl1.Dispose()
            TabControl1 = Nothing

            ' The layout control is disposed last, just before the form closes.
            TabbedGroups1.Dispose()

            ' An exception earlier in this method skips this Close; the outer catch reports it
            ' and closes the form.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Me.Close()
        End Try

    End Sub

#End Region

End Class
