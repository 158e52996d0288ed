' Lists contacts in a read-only grid and reacts to what the user selects. The constructor binds a
' BusinessComponent as the active document's data object and keeps its DataSet. Load builds a
' vertical tab layout: the grid sits in one leaf with hidden tabs, and below it a sequence holds
' the read-only Personal panel and a Logs panel. GetContacts fills the grid with Descriptor=0 rows
' whose Username starts with a given prefix, and remembers that prefix in currentUser. Click loads
' the picked contact's logs through DataSource, double-click opens the contact, and the accordion
' handlers reload the list or turn a contact into a candidate.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Crownwood.DotNetMagic.Controls

Public Class MyContacts
    Dim DataSource As BusinessComponent = New BusinessComponent
    Dim dsData As DataSet
    Private Personal As DalroNor
    Dim Logs As LogPanel
    ''' <summary>
    ''' Created here rather than by the designer; the Handles clauses below attach its
    ''' SelectionChanged, Click and DoubleClick events.
    ''' </summary>
    Private WithEvents DataGridView1 As New DataGridView

    ''' <summary>
    ''' leaf1 hosts the Personal tab and leaf2 the Logs tab. Both are created in Load.
    ''' </summary>
    Dim leaf1, leaf2, leaf3 As TabGroupLeaf
    Dim seq2 As TabGroupSequence
    Dim listingTab, logsTab, personalTab As Crownwood.DotNetMagic.Controls.TabPage
    ''' <summary>
    ''' The prefix passed to the last GetContacts call. A refresh after an update reuses it, and an
    ''' empty value lists every user's contacts.
    ''' </summary>
    Dim currentUser As String = String.Empty


    Dim seq1 As TabGroupLeaf

    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataSource = New BusinessComponent
        ' The component is published as the active document's data object before its DataSet is
        ' read. Click later clears that DataSet's LogItems table.
        RSObjectModel.Application.ActiveDocument.DataObject = DataSource
        dsData = DataSource.GetDataSet()
        DataSource.ParentObject = Me

        Personal = New DalroNor
    End Sub


    Private Sub MyContacts_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The root layout is emptied so the tab groups are rebuilt from scratch every time the
        ' form loads.
        TabbedGroups1.RootSequence.Clear()
        TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Vertical
        seq2 = TabbedGroups1.RootSequence.AddNewSequence
        seq1 = CType(TabbedGroups1.RootSequence(0), TabGroupLeaf)
        TabControl1 = seq1.TabControl
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways

        leaf1 = seq2.AddNewLeaf
        leaf2 = seq2.AddNewLeaf

        leaf1.Tag = 1
        leaf2.Tag = 2

        ' Space values are shares of the sequence, so Personal gets 39 parts and Logs gets 61.
        leaf1.Space = 39
        leaf2.Space = 61


        SetDataGrid()
        listingTab = New Crownwood.DotNetMagic.Controls.TabPage("Listing", DataGridView1)
        listingTab.Tag = 1
        seq1.TabPages.Add(listingTab)

        Logs = New LogPanel(9)
        logsTab = leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Logs", Logs))

        Personal.PartForm()
        Personal.OnReadOnly()
        personalTab = leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Personal", Personal))

        ' The lower sequence gets 29 parts and the grid leaf 71. Reposition applies the new sizes.
        seq2.Space = 29
        seq1.Space = 71
        TabbedGroups1.RootSequence.Reposition()

        ' The first listing shows only the contacts that match the current login name.
        GetContacts(RSObjectModel.Application.LoginName)
    End Sub

    Private Sub SetDataGrid()
        With DataGridView1
            .AllowUserToAddRows = False
            .ReadOnly = True
            .BackgroundColor = SystemColors.Window
            .BorderStyle = BorderStyle.None
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            .EnableHeadersVisualStyles = False

            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 244, 188)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

        End With
    End Sub

    Private Sub GetContacts(user As String)

        ' Username is matched as a prefix: for "ann", LIKE 'ann%' also matches "anna", and an
        ' empty user gives '%', which matches everything. Single quotes are doubled before the
        ' value is inserted.
        Dim sqlString As String = String.Format("Select FirstName, LastName, JobTitle, ContactStatus, Sector, Location, MobileTel, HomeTel, City, Postcode, RegDate, ContactId From Contacts where Descriptor=0 AND Username like '{0}%' Order By LastName", Replace(user, "'", "''"))

        Try
            currentUser = user
            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable = RRdata.DataServer.SQLQuery(sqlString)

            DataGridView1.DataSource = dt
            ' Columns only exist after the table is bound, so the ContactId column can be hidden
            ' only at this point.
            SetColumns()
            RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " rows " +
                                            DataGridView1.SelectedRows.Count.ToString + " selected")
        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    Private Sub SetColumns()

        DataGridView1.Columns("ContactId").Visible = False

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " rows " + DataGridView1.SelectedRows.Count.ToString + " selected")
    End Sub

    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.Click

        Try

            ' The handler acts only when exactly one row is selected.
            If DataGridView1.SelectedRows.Count <> 1 Then
                Exit Sub
            End If

            If DataGridView1.Columns.Contains("ContactId") = False Then
                Exit Sub
            End If

            Dim rowindex As Integer = DataGridView1.SelectedRows(0).Index

            Cursor.Current = Cursors.WaitCursor

            ' The previous contact's log rows are removed first. This happens even if the ID check
            ' below then exits.
            dsData.Tables("LogItems").Rows.Clear()

            If DataGridView1.Columns.Contains("ContactId") Then

                If String.IsNullOrEmpty(DataGridView1.Rows(rowindex).Cells("ContactId").Value.ToString) Then Exit Sub
                ' The contact must be found through DataSource before it is marked as clicked and
                ' its logs are loaded.
                Dim crow As DataRow = DataSource.FindContact(DataGridView1.Rows(rowindex).Cells("ContactId").Value)
                If crow IsNot Nothing Then
                    DataSource.ContactClicked(DataGridView1.Rows(rowindex).Cells("ContactId").Value)
                    DataSource.GetContactLogs(DataGridView1.Rows(rowindex).Cells("ContactId").Value)
                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.DoubleClick

        Try

            If DataGridView1.SelectedRows.Count <> 1 Then
                Exit Sub
            End If

            Dim rowindex As Integer = DataGridView1.SelectedRows(0).Index

            Cursor.Current = Cursors.WaitCursor

            ' Unlike Click, this does not check that a ContactId column exists. A missing column
            ' or value ends in the Catch block.
            Dim crow As DataRow = DataSource.FindContact(DataGridView1.Rows(rowindex).Cells("ContactId").Value)

            If crow IsNot Nothing Then
                ' The found row must supply both ContactId and DisplayName for the contact to
                ' open.
                CType(RSObjectModel.Application.Factory, Factory).Contact3Obj(crow("ContactId").ToString, crow("DisplayName").ToString)
            End If

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub AccordionControlElement7_Click(sender As Object, e As EventArgs) Handles AccordionControlElement7.Click
        ' Reloads only the contacts belonging to the login name.
        GetContacts(RSObjectModel.Application.LoginName)
    End Sub

    Private Sub AccordionControlElement6_Click(sender As Object, e As EventArgs) Handles AccordionControlElement6.Click
        ' The unfiltered list is offered only when PersonalViewsOnly is off. Otherwise the click
        ' does nothing.
        If RRdata.PersonalViewsOnly = False Then
            GetContacts("")
        End If
    End Sub

    Private Sub AccordionControlElement10_Click(sender As Object, e As EventArgs) Handles AccordionControlElement10.Click

        ' change status to candidate

        If DataGridView1.SelectedRows.Count = 1 Then
            Dim rowindex As Integer = DataGridView1.SelectedRows(0).Index
            Cursor.Current = Cursors.WaitCursor

            Try
                Dim id As String = DataGridView1.Rows(rowindex).Cells("ContactId").Value
                ' Descriptor 2 marks the row as a candidate. GetContacts selects only
                ' Descriptor=0, so the refresh drops this row from the grid.
                Dim sqlstring As String = String.Format("Update Contacts set Descriptor=2 where ContactId='{0}'", Replace(id, "'", "''"))
                RRdata.DataSave.SQLNonQuery(sqlstring)
                GetContacts(currentUser)
                ' The log entry is written after the refresh, so an exception in the update or
                ' refresh skips it.
                DataSource.CreateLog(0, id, "Changed from Contact to Candidate", "", 1, Date.Now, "")


            Catch ex As Exception

                MessageBox.Show(ex.ToString)

            Finally
                Cursor.Current = Cursors.Default

            End Try


        End If
    End Sub
End Class
