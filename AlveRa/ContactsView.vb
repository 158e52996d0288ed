''' <summary>
''' Lists contacts (clients or candidates) in a grid bound to BindingSource1, and turns menu,
''' keyboard and mouse actions into searches, form openings, drags and per-contact actions. Load
''' must run first: it creates the ContactsPresenter, which every search path calls, and it
''' subscribes to the presenter, model and application events. Menu items only record a search mode
''' in selectionProperty and hideTextBox. The presenter reads that mode back through Selection,
''' TextValue and Descriptor when it runs a search. Each rebind goes through OnBindingComplete,
''' which hides internal columns, and OnListShown, which orders and sorts the visible ones. The
''' mouse handlers share iGridRow, DragRectangle and iRowShown to tell a click that opens a contact
''' from a drag that copies it out.
''' </summary>
Public Class ContactsView
    ''' <summary>
    ''' The system drag threshold, read once at load and used as the size of the box drawn around
    ''' each left press.
    ''' </summary>
    Private dragsize As Size
    ''' <summary>
    ''' The box centred on the last left press. An empty Rectangle (Nothing) means no press is
    ''' pending. Moving outside the box starts a drag, and releasing inside it counts as a click.
    ''' </summary>
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' The grid row under the last press, or the row picked by keyboard or menu. It is -1 after a
    ''' press on a header, and MouseMove and MouseUp read it back.
    ''' </summary>
    Private iGridRow As Integer
    ''' <summary>
    ''' The row whose form the last click opened, or -1. A second release on that same row only
    ''' resets this to -1 instead of opening the form again.
    ''' </summary>
    Private iRowShown As Integer = -1
    ''' <summary>
    ''' True for search modes that need no typed text; SetToolStrip hides the search box for them.
    ''' </summary>
    Private hideTextBox As Boolean = False
    ''' <summary>
    ''' DisplayIndex slots for the Company and JobTitle columns, one pair per contact type.
    ''' DisplayName always takes slot 0, so the two menu items swap these pairs between 1 and 2.
    ''' </summary>
    Private clientCompanyRank As Integer = 1
    Private clientPositionRank As Integer = 2
    Private candidatePositionRank As Integer = 1
    Private candidateCompanyRank As Integer = 2
    Public Presenter As ContactsPresenter
    ''' <summary>
    ''' Name of the current search mode. It is shown on the drop-down button and handed to the
    ''' presenter through Selection.
    ''' </summary>
    Private selectionProperty As String = "LastName"
    ''' <summary>
    ''' 1 for clients and 2 for candidates. The presenter reads it through Descriptor, and
    ''' OnListShown uses it to pick which rank pair applies.
    ''' </summary>
    Private contactDescriptor As Integer = 1

    Private Sub ContactsView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Created before the handler subscriptions below, because those read Presenter.Model and
        ' Presenter's events.
        Presenter = New ContactsPresenter(Me)

        dragsize = SystemInformation.DragSize
        ' Added before the grid binds: Mono raises DataBindingComplete then, not after each reload.
        AddHandler DataGridView1.DataBindingComplete, AddressOf OnBindingComplete
        With DataGridView1
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .DefaultCellStyle.Font = New Font("Segoe UI", 9.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = False
            .AutoGenerateColumns = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' AutoGenerateColumns builds the columns from the bound fields. The code below then
            ' hides and orders them by name, so each named column must exist in the data or the
            ' Columns indexer throws.
            .DataSource = BindingSource1
            .AllowUserToResizeColumns = True
            .ScrollBars = ScrollBars.Both
            .Show()
        End With
        ' Removes a contact's row from this list whenever the application reports a contact
        ' deleted elsewhere.
        AddHandler RSObjectModel.Application.OnDelete, AddressOf OnDelete
        AddHandler Presenter.Model.QuickSearchComplete, AddressOf OnQuickSearchComplete
        AddHandler Presenter.ListShown, AddressOf OnListShown
        ToolStripTextBox1.Focus()
    End Sub
    ReadOnly Property Descriptor() As Integer
        Get
            Return contactDescriptor
        End Get
    End Property
    ReadOnly Property BindingSource() As BindingSource
        Get
            Return BindingSource1
        End Get
    End Property
    ReadOnly Property DataGrid() As DataGridView
        Get
            Return DataGridView1
        End Get
    End Property
    ''' <summary>
    ''' The getter trims and the setter does not, so writing "  Smith " reads back as "Smith".
    ''' </summary>
    Property TextValue() As String
        Get
            Return ToolStripTextBox1.Text.Trim
        End Get
        Set(ByVal NewVal As String)
            ToolStripTextBox1.Text = NewVal
        End Set
    End Property
    ReadOnly Property Selection() As String
        Get
            Return selectionProperty
        End Get
    End Property
    ''' <summary>
    ''' Sets the descriptor before calling the presenter, so ContactTypeSelected sees 1 through
    ''' Descriptor. It then selects the search text so the next keystroke replaces it.
    ''' </summary>
    Public Sub ClientSelect()
        TitleBar1.Text = "Clients"
        CheckBox1.Visible = False
        TitleBar1.Image = My.Resources.Client16
        contactDescriptor = 1
        Presenter.ContactTypeSelected()
        ToolStripTextBox1.SelectAll()
        ToolStripTextBox1.Focus()
    End Sub
    Public Sub CandidateSelect()
        TitleBar1.Text = "Candidates"
        CheckBox1.Visible = False
        TitleBar1.Image = My.Resources.Candidate16
        contactDescriptor = 2
        Presenter.ContactTypeSelected()
        ToolStripTextBox1.SelectAll()
        ToolStripTextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Enter hands the typed text to the presenter. Down moves focus into the grid only when it has
    ''' rows, which pairs with Up on the grid's top row returning here. Any exception is shown in
    ''' full in a message box.
    ''' </summary>
    Private Sub Textbox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Presenter.TextEntered()

                Case Keys.Down
                    If DataGridView1.Rows.Count > 0 Then
                        DataGridView1.Focus()
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hotlist modes need no text, so the box is hidden and the search runs at once instead of
    ''' waiting for Enter.
    ''' </summary>
    Private Sub HotListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HotListToolStripMenuItem.Click
        selectionProperty = "My HotList"
        hideTextBox = True
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        selectionProperty = "All HotLists"
        ToolStripTextBox1.Clear()
        hideTextBox = True
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    ''' <summary>
    ''' Keeps the typed text when switching from first name to last name, so the same name can be
    ''' searched the other way. Any other previous mode clears the box.
    ''' </summary>
    Private Sub ByLastNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByLastNameToolStripMenuItem.Click
        hideTextBox = False
        If selectionProperty <> "FirstName" Then
            ToolStripTextBox1.Clear()
        End If
        selectionProperty = "LastName"
        SetToolStrip()
    End Sub
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        hideTextBox = False
        ' The text survives only a switch from one of the two name modes; both conditions are
        ' evaluated, which is harmless here.
        If selectionProperty <> "LastName" And selectionProperty <> "FirstName" Then
            ToolStripTextBox1.Clear()
        End If
        selectionProperty = "DisplayName"
        SetToolStrip()
    End Sub
    ''' <summary>
    ''' Modes like this one clear the box and wait for Enter; no search runs until the presenter
    ''' receives TextEntered.
    ''' </summary>
    Private Sub ByCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCompanyToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "Company"
        SetToolStrip()
    End Sub
    Private Sub ByPostToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByPostToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "Postcode"
        SetToolStrip()
    End Sub
    Private Sub ByContactIdToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByContactIdToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "ContactId"
        SetToolStrip()
    End Sub
    Private Sub ByCandidateNoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCandidateNoToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "CandidateRef"
        SetToolStrip()
    End Sub
    Private Sub ByFirstNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByFirstNameToolStripMenuItem.Click
        hideTextBox = False
        If selectionProperty <> "LastName" Then
            ToolStripTextBox1.Clear()
        End If
        selectionProperty = "FirstName"
        SetToolStrip()
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "MobileTel"
        SetToolStrip()
    End Sub
    Private Sub EmailAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailAddressToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "EMail"
        SetToolStrip()
    End Sub
    Private Sub Email2AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Email2AddressToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "EMail2"
        SetToolStrip()
    End Sub
    Private Sub Email3AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Email3AddressToolStripMenuItem.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "EMail3"
        SetToolStrip()
    End Sub
    ''' <summary>
    ''' Date-based modes need no input, so they hide the box and search immediately.
    ''' </summary>
    Private Sub TodayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayToolStripMenuItem.Click
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "NewToday"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub Last7DaysToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Last7DaysToolStripMenuItem.Click
        hideTextBox = True
        selectionProperty = "NewLast7Days"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub TodayToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayToolStripMenuItem1.Click
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "UpdatedToday"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub Last7DaysToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Last7DaysToolStripMenuItem1.Click
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "Updated7Days"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub Last10DaysToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Last10DaysToolStripMenuItem.Click
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "NewLast10Days"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub Last10DaysToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Last10DaysToolStripMenuItem1.Click
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "Updated10Days"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "Contains"
        SetToolStrip()
    End Sub
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        hideTextBox = False
        ToolStripTextBox1.Clear()
        selectionProperty = "LastNameContains"
        SetToolStrip()
    End Sub
    ''' <summary>
    ''' Focuses and selects the box before deciding whether to hide it. When it stays visible, focus
    ''' is set again after Visible is restored.
    ''' </summary>
    Private Sub SetToolStrip()
        ToolStripTextBox1.Focus()
        ToolStripTextBox1.SelectAll()
        ToolStripDropDownButton2.Text = selectionProperty
        If hideTextBox Then
            ToolStripTextBox1.Visible = False
        Else
            ToolStripTextBox1.Visible = True
            ToolStripTextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Records the row under the pointer for the later move and release. A right press selects that
    ''' row, so the context-menu items, which all act on SelectedRows(0), use it. A left press
    ''' builds the drag box: with a 4x4 drag size, a press at (100,50) gives a box at (98,48) of
    ''' size 4x4.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If BindingSource1.Count = 0 Then Exit Sub
        Dim hitTestInfo As DataGridView.HitTestInfo
        hitTestInfo = DataGridView1.HitTest(e.X, e.Y)
        ' Stored before the header check, so a press on a header leaves -1 here for MouseUp to
        ' test.
        iGridRow = hitTestInfo.RowIndex
        If iGridRow < 0 Then Exit Sub
        If e.Button = MouseButtons.Right Then
            DataGridView1.Rows(iGridRow).Selected = True
        Else
            Dim dragBoxFromMouseDown As Rectangle
            Dim boxSize As Drawing.Size = dragsize
            Dim location As New Drawing.Point(CInt(e.X - (boxSize.Width / 2)), CInt(e.Y - (boxSize.Height / 2)))
            dragBoxFromMouseDown = New Rectangle(location, boxSize)
            DragRectangle = dragBoxFromMouseDown
        End If
    End Sub
    ''' <summary>
    ''' Only a left release counts. If the same row was just opened, the release only clears the
    ''' toggle. If the release falls outside the drag box, a drag happened and nothing opens.
    ''' Otherwise the row's contact form opens.
    ''' </summary>
    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
                If iRowShown = iGridRow Then
                    iRowShown = -1
                    Exit Sub
                ElseIf DragRectangle <> Nothing And Not DragRectangle.Contains(e.X, e.Y) Then
                    iRowShown = -1
                Else
                    ' A release after a press on a header or on an empty grid opens nothing.
                    If iGridRow < 0 OrElse iGridRow >= BindingSource1.Count Then Exit Sub

                    ' Grid items are DataRowView rows in the same order as the grid, so the
                    ' hit-test row index addresses the binding source directly.
                    Dim mContactId As String = BindingSource1.Item(iGridRow).Item("ContactId")
                    Dim mdescriptor As Integer = BindingSource1.Item(iGridRow).Item("Descriptor")
                    Cursor.Current = Cursors.WaitCursor
                    DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(iGridRow).Item("DisplayName").ToString, mContactId, mdescriptor)
                    ' Remembering the opened row makes an immediate second release on it a no-op.
                    iRowShown = iGridRow
                End If
            End If
            ' Clears the search text and the drag box on both the normal and the error path, so
            ' the next press starts fresh.
            ToolStripTextBox1.Text = ""
            DragRectangle = Nothing
        Catch ex As Exception
            ToolStripTextBox1.Text = ""
            DragRectangle = Nothing
            MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor even when the open fails or returns early.
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' With the left button held and the pointer outside the press box, starts a copy drag. The
    ''' payload is CSV "0,ContactId,DisplayName,Descriptor", for example "0,AB12,Jane Doe,2".
    ''' Exceptions are caught and ignored, for example when no row was pressed.
    ''' </summary>
    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            If DragRectangle <> Nothing And Not DragRectangle.Contains(e.X, e.Y) Then
                Try
                    Dim da As DataObject = New DataObject(DataFormats.CommaSeparatedValue, "0," + BindingSource1.Item(iGridRow).Item("ContactId") + "," + BindingSource1.Item(iGridRow).Item("DisplayName") + "," + BindingSource1.Item(iGridRow).Item("Descriptor").ToString)
                    DataGridView1.DoDragDrop(da, DragDropEffects.Copy)
                    ' Clearing the box stops further moves with the button still held from
                    ' starting a second drag.
                    DragRectangle = Nothing
                    ToolStripTextBox1.Text = ""
                Catch
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaving the grid resets the toggle, so clicking the same row again after coming back opens
    ''' it.
    ''' </summary>
    Private Sub datagridview1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.MouseLeave
        iRowShown = -1
    End Sub
    ''' <summary>
    ''' Acts only on contact deletions. It marks the first row with a matching ContactId as deleted,
    ''' then stops, so enumeration does not continue over a view that has just changed.
    ''' </summary>
    Private Sub OnDelete(ByVal sender As Object, ByRef e As RSObjectModel.RSItemArgs)
        If e.ItemType = "Contacts" Then
            For Each row As DataRowView In BindingSource1
                If row("ContactId") = e.ItemId Then
                    row.Delete()
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The same removal for callers of this view, with no item-type check.
    ''' </summary>
    Public Sub RemoveItem(ByVal Id As String)
        For Each row As DataRowView In BindingSource1
            If row("ContactId") = Id Then
                row.Delete()
                Exit For
            End If
        Next
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        BindingSource1.Sort = "DisplayName ASC"
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        BindingSource1.Sort = "LastName ASC"
    End Sub

    ''' <summary>
    ''' Saves the setting, then applies it to the Company column. OnListShown reapplies the setting
    ''' after every load.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        CType(RSObjectModel.Application.Settings, Settings).ShowCompaniesInExplorer = True
        DataGridView1.Columns("Company").Visible = CType(RSObjectModel.Application.Settings, Settings).ShowCompaniesInExplorer
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        CType(RSObjectModel.Application.Settings, Settings).ShowCompaniesInExplorer = False
        DataGridView1.Columns("Company").Visible = CType(RSObjectModel.Application.Settings, Settings).ShowCompaniesInExplorer
    End Sub

    Private Sub EmailContactToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailContactToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            ' Finds the contact through the index of the first selected row, which matches the
            ' binding source order because the grid is bound to it.
            Dim contactid As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index).Item("ContactId")
            ' Only the first Email field is checked. Any error in lookup or opening the mailer is
            ' shown in a message box.
            If RRdata.DataServer.GetItem("Contacts", contactid, "Email").ToString = "" Then
                MessageBox.Show("Contact has no Email address")
            Else
                Dim frm As Emailer2 = DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer") : frm.Recipient(contactid)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub SetCallBackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetCallBackToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Passes the contact id to a late-bound dialog. The dialog is shown modally and disposed
        ' once it closes.
        Dim callbackform As Object = New C3CallBack(BindingSource1.Item(DataGridView1.SelectedRows(0).Index).Item("ContactId"))
        callbackform.ShowDialog()
        callbackform.Dispose()
    End Sub
    Private Sub SendTextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendTextToolStripMenuItem.Click
        Try
            ' Does nothing unless an SMS object exists. The mobile number is read fresh from the
            ' data server, not taken from the grid row.
            If SMS Is Nothing Then Exit Sub
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim contactid As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index).Item("ContactId")
            Dim txtNumber As String = RRdata.DataServer.GetItem("Contacts", contactid, "MobileTel").ToString
            If txtNumber = "" Then
                MessageBox.Show("There is no mobile number for this Contact") : Exit Sub
            End If
            ' Strips spaces from the number before it reaches the text dialog, so "0123 456 789"
            ' becomes "0123456789".
            Dim frm As Object = RSObjectModel.Application.Factory.GetQuickText(RemoveSpaces(txtNumber))
            If CInt(frm.ShowDialog) = DialogResult.OK Then
                Dim msg As String = frm.GetText
            End If
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns "" for an all-whitespace input. Only space characters are removed; tabs and other
    ''' whitespace stay. On an exception it shows a message and returns the input unchanged.
    ''' </summary>
    Private Function RemoveSpaces(ByVal str As String) As String
        Try
            If str.Trim = "" Then Return ""
            Dim strB As System.Text.StringBuilder = New System.Text.StringBuilder
            strB.Append(str)
            strB.Replace(" ", "")
            Return strB.ToString
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
            Return str
        End Try
    End Function
    Private Sub ShowRSReferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRSReferenceToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactid As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index).Item("ContactId")
        ' The reference shown is simply the row's ContactId.
        MessageBox.Show("RS Reference is " & contactid)
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Form1.FormObj.ShowForm(1)
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Form1.FormObj.ShowForm(2)
    End Sub
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Form1.FormObj.ShowForm(3)
    End Sub
    ''' <summary>
    ''' Puts JobTitle in slot 1 and Company in slot 2 for the current contact type, then lays out
    ''' the columns again. Any other descriptor value leaves the ranks unchanged.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Select Case contactDescriptor
            Case 1
                clientCompanyRank = 2
                clientPositionRank = 1
            Case 2
                candidatePositionRank = 1
                candidateCompanyRank = 2
        End Select
        OnListShown()
    End Sub
    ''' <summary>
    ''' The reverse swap: Company goes in slot 1 and JobTitle in slot 2 for the current contact
    ''' type.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Select Case contactDescriptor
            Case 1
                clientCompanyRank = 1
                clientPositionRank = 2
            Case 2
                candidatePositionRank = 2
                candidateCompanyRank = 1
        End Select
        OnListShown()
    End Sub
    Private Sub OpenInNewFormToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInNewFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selectedrow As DataGridViewRow = DataGridView1.SelectedRows(0)
        iGridRow = selectedrow.Index
        CType(RSObjectModel.Application.Factory, Factory).Contact3Obj(BindingSource1.Item(iGridRow).Item("ContactId"), BindingSource1.Item(iGridRow).Item("DisplayName").ToString)
    End Sub
    Public Sub SetFocus()
        ToolStripTextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Runs after the presenter's ListShown event and after a rank swap. It fixes DisplayName at
    ''' slot 0 and places Company and JobTitle from the rank pair for the current descriptor. It
    ''' then resets the sort to DisplayName, replacing any sort chosen from the menu or set by quick
    ''' search.
    ''' </summary>
    Private Sub OnListShown()
        DataGridView1.Columns("DisplayName").DisplayIndex = 0
        Select Case contactDescriptor
            Case 1
                With DataGridView1
                    .Columns("Company").DisplayIndex = clientCompanyRank
                    .Columns("JobTitle").DisplayIndex = clientPositionRank
                End With
            Case 2
                With DataGridView1
                    .Columns("JobTitle").DisplayIndex = candidatePositionRank
                    .Columns("Company").DisplayIndex = candidateCompanyRank
                End With
        End Select
        BindingSource1.Sort = "DisplayName ASC"
        With DataGridView1
            .Columns("Company").Visible = True
            .Columns("AccessList").Visible = False
            .Columns("Postcode").Visible = False
            ' The final visibility of Company always comes from the stored setting, whatever the
            ' line above set.
            .Columns("Company").Visible = CType(RSObjectModel.Application.Settings, Settings).ShowCompaniesInExplorer
            .Columns("DisplayName").Width = 150
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Runs after every rebind and hides the key and internal columns again. It returns when there
    ''' are no columns yet. Restricted is hidden only if the current data includes it.
    ''' </summary>
    Public Sub OnBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)
        If DataGridView1.Columns.Count = 0 Then Exit Sub
        With DataGridView1
            .Columns("ContactId").Visible = False
            .Columns("Descriptor").Visible = False
            .Columns("Type").Visible = False
            .Columns("LastName").Visible = False
            .Columns("Username").Visible = False
            .Columns("AccessList").Visible = False
            .Columns("Postcode").Visible = False
            If DataGridView1.Columns.Contains("Restricted") Then DataGridView1.Columns("Restricted").Visible = False
        End With
    End Sub
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Try
            ' Enter opens the current row's contact form. SuppressKeyPress stops the grid from
            ' also moving down a row. iRowShown is reset so a later click on the same row still
            ' opens it.
            If e.KeyCode = Keys.Enter Then

                Dim selectedrow As DataGridViewRow = DataGridView1.CurrentRow
                iGridRow = selectedrow.Index
                Dim sourcerow As DataRowView = BindingSource1.Item(iGridRow)

                Cursor.Current = Cursors.WaitCursor
                DisplayForms.ShowForm(GetType(Contact2), sourcerow.Item("DisplayName"), sourcerow.Item("ContactId"), sourcerow.Item("Descriptor"))
                iRowShown = -1
                e.SuppressKeyPress = True
            End If
            ' Up on the first row sends focus back to the search box, mirroring Down in the box's
            ' KeyUp. Exceptions are ignored, for example when there is no current row.
            If e.KeyCode = Keys.Up Then
                If DataGridView1.CurrentRow.Index = 0 Then
                    ToolStripTextBox1.Focus()
                End If
            End If
        Catch

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Switches to candidates first, which also notifies the presenter, and then opens the
    ''' quick-search dialog modally. The model's QuickSearchComplete event, subscribed at load,
    ''' sorts the result by LastName. Any exception is ignored.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Try
            ToolStripTextBox1.Clear()
            ToolStripDropDownButton2.Text = "Quick Search"
            selectionProperty = "QuickSearch"
            ToolStripTextBox1.Visible = False
            CandidateSelect()
            Dim QSform = New QuickSearch
            QSform.ShowDialog()
            QSform.Dispose()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CandidateQuickSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CandidateQuickSearchToolStripMenuItem.Click
        ' Reuses the handler above; its arguments are not read, so Nothing is passed.
        ToolStripMenuItem6_Click(Me, Nothing)
    End Sub
    Private Sub OnQuickSearchComplete()
        BindingSource1.Sort = "LastName ASC"
    End Sub

    Private Sub AvailableTodayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableTodayToolStripMenuItem.Click
        ' Matches the contact's availability rows between 00:00 and 23:59 on one day. {0} is the
        ' id and {1} is the date.
        Dim Query As String = "Select * From Availability Where ContactId = '{0}' AND DateAvailable >= '{1}T00:00:00' AND DateAvailable <= '{1}T23:59:00'"
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i = DataGridView1.SelectedRows(0).Index
        Dim bcc As BusinessComponent = New BusinessComponent
        Dim rsds As DataSet = bcc.GetDataSet
        '-----------------------CultureInfo-------------------------------
        System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            ' Single quotes in the id are doubled, so O'Neil becomes O''Neil and cannot end the
            ' string literal.
            rsds.Tables("Availability").Merge(RRdata.DataServer.SQLQuery(String.Format(Query, BindingSource1.Item(i).Item("ContactId").ToString.Replace("'", "''"), Date.Today.ToString("yyyy-MM-dd"))))
            ' Marks the merged rows unchanged, so Save writes only the status edit or the new row
            ' made below.
            rsds.AcceptChanges()
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
        '-----------------------------------------------------------------------

        Dim rsdr As DataRow
        ' Updates the first row found for today, or adds a new one. The key and date are written
        ' by column position, so the Availability table's first two columns must be the key and
        ' the date.
        If rsds.Tables("Availability").Rows.Count > 0 Then
            rsdr = rsds.Tables("Availability").Rows(0)
            ' Assigns only when the status differs, so a row that is already Available stays
            ' unchanged.
            If rsdr("Status").ToString.Trim <> "Available" Then rsdr("Status") = "Available"
            rsdr.EndEdit()
        Else
            rsdr = rsds.Tables("Availability").NewRow
            rsdr(0) = RSObjectModel.Application.Factory.GetStringKey
            rsdr(1) = Date.Today
            rsdr("Status") = "Available"
            rsdr("ContactId") = BindingSource1.Item(i).Item("ContactId").ToString
            rsdr.EndEdit()
            rsds.Tables("Availability").Rows.Add(rsdr)
        End If
        bcc.Save()
        bcc.Dispose()
        MessageBox.Show(BindingSource1.Item(i).Item("DisplayName") + " is Available today", "Availability", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Mirror of the handler above, recording Unavailable instead of Available.
    ''' </summary>
    Private Sub UnavailableTodayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnavailableTodayToolStripMenuItem.Click
        Dim Query As String = "Select * From Availability Where ContactId = '{0}' AND DateAvailable >= '{1}T00:00:00' AND DateAvailable <= '{1}T23:59:00'"
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i = DataGridView1.SelectedRows(0).Index
        Dim bcc As BusinessComponent = New BusinessComponent
        Dim rsds As DataSet = bcc.GetDataSet
        '-----------------------CultureInfo-------------------------------
        System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            rsds.Tables("Availability").Merge(RRdata.DataServer.SQLQuery(String.Format(Query, BindingSource1.Item(i).Item("ContactId").ToString.Replace("'", "''"), Date.Today.ToString("yyyy-MM-dd"))))
            rsds.AcceptChanges()
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
        '-----------------------------------------------------------------------

        Dim rsdr As DataRow
        If rsds.Tables("Availability").Rows.Count > 0 Then
            rsdr = rsds.Tables("Availability").Rows(0)
            If rsdr("Status").ToString.Trim <> "Unavailable" Then rsdr("Status") = "Unavailable"
            rsdr.EndEdit()
        Else
            rsdr = rsds.Tables("Availability").NewRow
            rsdr(0) = RSObjectModel.Application.Factory.GetStringKey
            rsdr(1) = Date.Today
            rsdr("Status") = "Unavailable"
            rsdr("ContactId") = BindingSource1.Item(i).Item("ContactId").ToString
            rsdr.EndEdit()
            rsds.Tables("Availability").Rows.Add(rsdr)
        End If
        bcc.Save()
        bcc.Dispose()
        MessageBox.Show(BindingSource1.Item(i).Item("DisplayName") + " is Not Available today", "Availability", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub SharpSpringCVAddedToolStripMenuItem_Click(sender As Object, e As EventArgs)
        hideTextBox = True
        ToolStripTextBox1.Clear()
        selectionProperty = "Updated from SharpSpring"
        SetToolStrip()
        Presenter.SearchItemSelected()
    End Sub

    ''' <summary>
    ''' Before opening, it walks the open tabs and matches a tab name equal to lower-cased
    ''' DisplayName plus the first six characters of ContactId. For example, "Jane Doe" with id
    ''' "AB12CD34" matches "jane doeab12cd". ContactId needs at least six characters or Substring
    ''' throws.
    ''' </summary>
    Private Sub OpenInContractorFormToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInContractorFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Dim ContactText As String = BindingSource1.Item(i).Item("DisplayName").ToString
        Dim ContactID As String = BindingSource1.Item(i).Item("ContactId").ToString

        'This Segment searches for an opened tab that has the same contact as has been selected. if found it exits
        For Each objtab As RSObjectModel.Tab In RSObjectModel.Application.Tabs
            ' Show is called on each tab before its name is compared, so on a match the matching
            ' tab is the last one shown and the method exits with it showing.
            objtab.Show()
            If String.Equals(objtab.Name.ToLower, ContactText.ToString.ToLower + ContactID.Substring(0, 6).ToLower) Then Exit Sub

        Next

        Dim frmC As ContractorForm = DisplayForms.ShowForm(GetType(ContractorForm), ContactText, ContactID)

    End Sub

    ''' <summary>
    ''' Same tab check as above, but it opens the contact through ShowFormOrig and passes the row's
    ''' Descriptor as an integer.
    ''' </summary>
    Private Sub OpenInOriginalFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInOriginalFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Dim CallRow As DataRowView = BindingSource1.Item(i)
        Dim ContactText As String = CallRow.Item("DisplayName").ToString
        Dim ContactID As String = CallRow.Item("ContactId").ToString
        Dim descriptor = CInt(CallRow.Item("Descriptor"))

        'This Segment searches for an opened tab that has the same contact as has been selected. if found it exits
        For Each objtab As RSObjectModel.Tab In RSObjectModel.Application.Tabs
            objtab.Show()
            If String.Equals(objtab.Name.ToLower, ContactText.ToString.ToLower + ContactID.Substring(0, 6).ToLower) Then Exit Sub

        Next
        DisplayForms.ShowFormOrig(GetType(Contact2), ContactText, ContactID, descriptor)

    End Sub
End Class
