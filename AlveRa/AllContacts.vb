' Lists contacts from the Contacts table in a read-only grid, loaded either by a name search or by
' a mobile-number search, and narrowed locally by Descriptor filters chosen from menu items. Mouse
' handling on the grid tells apart a right click, a single click, a double click and a drag, using
' the shared row index, drag rectangle, click flag and timer. A first left press starts a timer
' that runs for the system double-click time. If no second press comes before it ticks, the
' contact opens in the ContactView tab. A quick second press opens the contact in its own form
' instead, and dragging out of the rectangle starts a copy drag.
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridViewColumn

Public Class AllContacts
    Dim dragsize As Size
    Dim DragRectangle As Rectangle
    ''' <summary>
    ''' Row index from the last MouseDown hit test, or -1 when the press missed the data rows; the
    ''' timer tick and the drag read it later.
    ''' </summary>
    Dim iGridRow As Integer
    Dim iRowShown As Integer = -1
    ''' <summary>
    ''' True while a first press waits for its second; the timer tick and the second press both
    ''' reset it.
    ''' </summary>
    Dim isDoubleClick As Boolean = False
    Dim lastClick As DateTime
    Dim doubleClickMaxTime As TimeSpan
    Dim clickTimer As Timer

    Private Sub AllContacts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dragsize = SystemInformation.DragSize
        '------------------------------
        ' 20 pixels: under Mono the first row's text does not fit in 19 and is not drawn.
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 19
        End With
        '------------------------------
        With DataGridView1
            .AllowUserToResizeColumns = True
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .DefaultCellStyle.Font = New Font("Segoe UI", 9.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .AutoGenerateColumns = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .GridColor = SystemColors.MenuBar
            .ReadOnly = True
            .AllowUserToAddRows = False
        End With
        If RRdata.isContractorCo = True Then
            TitleBar1.Text = "Contacts and Contractors"
            ToolStripMenuItem1.Visible = False
        End If
        doubleClickMaxTime = TimeSpan.FromMilliseconds(SystemInformation.DoubleClickTime)
        ' Because the interval equals the system double-click time, a tick means the second click
        ' never came.
        clickTimer = New Timer With {.Interval = SystemInformation.DoubleClickTime}
        AddHandler clickTimer.Tick, AddressOf ClickTimerTick
    End Sub

    ''' <summary>
    ''' Runs only for a single click. The stopped timer and the cleared flag make the next press
    ''' count as a new first click.
    ''' </summary>
    Private Sub ClickTimerTick(sender As Object, e As EventArgs)
        isDoubleClick = False
        clickTimer.Stop()
        If iGridRow < 0 Then Exit Sub
        Dim ContactId As String = BindingSource1.Item(iGridRow)("ContactId").ToString()
        If Not String.IsNullOrEmpty(ContactId) Then ' a single click - open
            Try
                Cursor.Current = Cursors.WaitCursor
                RRdata.shortContact.ShowContactForm(ContactId)
                Form1.leaf2.TabPages("ContactView").Selected = True
                RSObjectModel.Application.ActiveExplorer = RSObjectModel.Application.Explorers("ContactView")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Does the same opening steps as a single click, for callers that already have an Id.
    ''' </summary>
    Public Sub ShowContact(Id As String)
        RRdata.shortContact.ShowContactForm(Id)
        Form1.leaf2.TabPages("ContactView").Selected = True
        RSObjectModel.Application.ActiveExplorer = RSObjectModel.Application.Explorers("ContactView")
    End Sub

    ''' <summary>
    ''' Builds LIKE patterns from the inputs. With byContent true, first name "an" and an empty last
    ''' name give FirstName like '%an%' and LastName like '%%'. With byContent false the names only
    ''' match as prefixes, as in 'an%'. The placeholder text "FirstName" counts as empty, and the
    ''' query returns at most 150 rows.
    ''' </summary>
    Public Sub ShowList(firstName As String, lastName As String, byContent As Boolean)
        Dim wildCard As String = String.Empty
        Try
            If byContent Then wildCard = "%"
            If String.Equals(firstName, "FirstName") Then firstName = ""
            Dim descriptor As Integer = 1
            ' Contractor companies load descriptors 0 and 2, and the others load 1 and 2.
            If RRdata.isContractorCo Then descriptor = 0
            Dim query As String = String.Format("Select top 150 ContactId, DisplayName, Type, LastName, Descriptor From Contacts 
                                        where FirstName like '{0}{1}%' and 
                                        LastName Like '{2}{3}%' AND (Descriptor={4} or Descriptor=2) Order By LastName", wildCard, firstName.Trim.Replace("'", "''"), wildCard, lastName.Trim.Replace("'", "''"), descriptor)
            Dim SearchResult As DataTable = RRdata.DataServer.SQLQuery(query)
            BindingSource1.DataSource = SearchResult
            DataGridView1.DataSource = BindingSource1
            ' Hidden columns stay in the bound table, because the filters, the click handlers and
            ' the drag read them.
            DataGridView1.Columns("ContactId").Visible = False
            DataGridView1.Columns("LastName").Visible = False
            DataGridView1.Columns("Descriptor").Visible = False
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            DataGridView1.PerformLayout()
            ' Drops any earlier menu filter so that the fresh results all show.
            BindingSource1.RemoveFilter()
            DataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Matches the digits anywhere in MobileTel and returns at most 20 rows, with the same
    ''' descriptor rule as ShowList.
    ''' </summary>
    Public Sub MobileQuery(number As String)
        Try
            Dim descriptor As Integer = 1
            If RRdata.isContractorCo Then descriptor = 0
            Dim query As String = String.Format("Select top 20 ContactId, DisplayName, MobileTel, Type, LastName, Descriptor From Contacts 
                                    Where MobileTel Like '%{0}%' AND (Descriptor={1} or Descriptor=2) Order By LastName", Replace(number, "'", "''"), descriptor)
            Dim SearchResult As DataTable = RRdata.DataServer.SQLQuery(query)
            BindingSource1.DataSource = SearchResult
            DataGridView1.DataSource = BindingSource1
            DataGridView1.Columns("ContactId").Visible = False
            DataGridView1.Columns("LastName").Visible = False
            DataGridView1.Columns("Descriptor").Visible = False
            DataGridView1.PerformLayout()
            BindingSource1.RemoveFilter()
            DataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ShowContactsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowContactsToolStripMenuItem.Click
        ' Menu filters work on the rows already loaded and run no new query.
        BindingSource1.Filter = "Descriptor=0"
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' This item is hidden for contractor companies, whose query never loads descriptor 1 rows.
        BindingSource1.Filter = "Descriptor=1"
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        BindingSource1.Filter = "Descriptor=2"
    End Sub


    Private Sub ShowAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowAllToolStripMenuItem.Click
        BindingSource1.RemoveFilter()
    End Sub

    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
        iGridRow = hti.RowIndex
        '------------------------------
        If iGridRow >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                DataGridView1.Rows(iGridRow).Selected = True
                Exit Sub
            End If
            ' Centres a system drag-size box on the press point. A 4x4 size and a press at
            ' (100,50) give a box from (98,48) that is 4 wide and 4 high.
            DragRectangle = New Rectangle(
                New Point(CInt(e.X - (dragsize.Width / 2)), CInt(e.Y - (dragsize.Height / 2))),
                dragsize
            )
            If isDoubleClick Then
                isDoubleClick = False
                Dim ContactId As String = BindingSource1.Item(iGridRow)("ContactId").ToString()
                ' Counts as a double click only when the second press comes within the system
                ' double-click time of lastClick. Stopping the timer then keeps the single-click
                ' open from firing as well.
                If DateTime.Now - lastClick < doubleClickMaxTime And DragRectangle.Contains(e.X, e.Y) Then
                    clickTimer.Stop()
                    If Not String.IsNullOrEmpty(BindingSource1.Item(iGridRow)("ContactId").ToString()) Then
                        ' Contractor companies open a ContractorForm. Other contacts open
                        ' Contact2, which also gets the row's Descriptor.
                        If RRdata.isContractorCo Then
                            Dim contractor As ContractorForm = RRdata.DisplayForms.ShowForm(GetType(ContractorForm), BindingSource1.Item(iGridRow)("DisplayName").ToString, ContactId)
                        Else
                            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(iGridRow)("DisplayName").ToString, ContactId, CInt(BindingSource1.Item(iGridRow)("Descriptor")))
                        End If
                        Exit Sub
                    End If
                End If
            Else
                ' A first press restarts the timer and records its time for the double-click
                ' check.
                clickTimer.Stop()
                clickTimer.Start()
                lastClick = DateTime.Now
                isDoubleClick = True
            End If
        End If

    End Sub


    Private Sub DataGridView1_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            ' Releasing the button clears the rectangle so that a later move with no press cannot
            ' start a drag.
            If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left AndAlso
                (DragRectangle <> Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y)) Then
                iRowShown = -1
            End If
            DragRectangle = Rectangle.Empty
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseMove
        ' A drag starts once the left button is held and the pointer leaves the press rectangle.
        ' It stops the timer so that no single-click open follows.
        If ((e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left) _
            AndAlso (DragRectangle <> Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y)) Then
            Try
                clickTimer.Stop()
                ' The payload is the text "0,ContactId,DisplayName,Descriptor" in comma-separated
                ' format.
                Dim dragData As New DataObject(DataFormats.CommaSeparatedValue,
                "0," + BindingSource1.Item(iGridRow)("ContactId").ToString + "," +
                BindingSource1.Item(iGridRow)("DisplayName").ToString + "," +
                    BindingSource1.Item(iGridRow)("Descriptor").ToString)
                DataGridView1.DoDragDrop(dragData, DragDropEffects.Copy)
                ' Cleared after DoDragDrop returns so the same press cannot start a second drag.
                DragRectangle = Rectangle.Empty
            Catch
            End Try
        End If
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        ' Gives the grid focus as soon as the pointer enters it, without needing a click.
        DataGridView1.Select()
    End Sub
End Class
