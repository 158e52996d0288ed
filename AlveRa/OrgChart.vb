' Draws an organisation chart for the currently open company from the contact rows of the active
' document's data set, and lets the user rearrange it with the mouse. Each contact's "ChartParent"
' column holds the id of the contact above it, and "XXX" marks the top entry. ShowChart copies the
' current company's rows into a tree table, passes it to TreeBuilder and shows the returned bitmap
' in the picture box. Mouse handlers find the contact under a point through GetSelectedId, which
' tests the point against each Node rectangle in the builder's XML. Drops, menu actions and the
' clear button change ChartParent values and then call ShowChart to redraw from the data.
Imports System.Xml
Imports TreeGenerator

Public Class OrgChart
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Rebuilt on each ShowChart call; the previous table is disposed first.
    ''' </summary>
    Private dtTree As TreeGenerator.TreeData.TreeDataTableDataTable

    ''' <summary>
    ''' Stays Nothing until a chart with a top contact has been generated, so the mouse and menu
    ''' handlers check it before hit-testing.
    ''' </summary>
    Private myTree As TreeBuilder = Nothing

    Private gr As System.Drawing.Graphics

    ''' <summary>
    ''' Empty until OnOpenCompany runs, and ShowChart draws nothing while it is empty.
    ''' </summary>
    Private currentCompany As String = ""
    ''' <summary>
    ''' Reset by every ShowChart call; if several rows carry "XXX", the last one in table order is
    ''' kept. While it is empty, a drop makes the dragged contact the new top.
    ''' </summary>
    Private topContact As String = ""

    ''' <summary>
    ''' Last right-click position in picture box coordinates, read by the context menu actions to
    ''' find the contact that was clicked.
    ''' </summary>
    Private mouseDownPoint As Point = New Point
    Private dragsize As Size


    ''' <summary>
    ''' Area of the system drag size centred on the left-press point; a drag starts only once the
    ''' mouse leaves it.
    ''' </summary>
    Private DragRectangle As Rectangle

    ''' <summary>
    ''' Contact id under the left-button press, or Nothing when the press missed every box.
    ''' </summary>
    Private dragItem As String = Nothing

    ' 0 = Add Mode
    ' 1 = Replace Mode
    Private mode As Integer

    ''' <summary>
    ''' These defaults are the same as the colours that Style sets for names starting with "O".
    ''' </summary>
    Private backColour As Color = (Color.FromArgb(187, 206, 230))
    Private fontColour As Color = (SystemColors.WindowText)
    Private boxColour As Color = (Color.FromArgb(255, 255, 213))

    Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Binds the form to the document that is active when it is built.
        Datasource = DirectCast(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet

        ' Editing stays off unless the contacts table has a ChartParent column.
        ToolStripButton1.Enabled = False

        PictureBox1.ContextMenuStrip = Nothing

        ' register for close
        Datasource.RegisterForClose(Me)

        If Datasource.ContactsTable.Columns.Contains("ChartParent") Then
            PictureBox1.AllowDrop = True

            ToolStripButton1.Enabled = True
            PictureBox1.ContextMenuStrip = ContextMenuStrip1

            ' Dropping, company tracking and drag start are wired only when chart editing is
            ' possible.
            AddHandler PictureBox1.DragDrop, AddressOf PictureBox1_DragDrop
            AddHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
            AddHandler Datasource.OnCompanyClicked, AddressOf OnOpenCompany
            AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown

        End If

    End Sub

    Private Sub OrgChart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dragsize = SystemInformation.DragSize
        ' Fits the picture box inside the panel with a 10 pixel margin until ShowChart sizes it to
        ' the chart image.
        PictureBox1.Width = Panel1.Width - 10
        PictureBox1.Height = Panel1.Height - 10

        ' Draws nothing unless a company was opened before the form loaded.
        ShowChart()

        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    ''' <summary>
    ''' Handles both the open-company and company-clicked events, so either one redraws the chart
    ''' for that company.
    ''' </summary>
    Private Sub OnOpenCompany(Id As String)
        Dim dr As DataRow
        currentCompany = Id
        dr = Datasource.CompaniesTable.Rows.Find(Id)
        If dr IsNot Nothing Then
            ToolStripLabel2.Text = "Company:  " & dr.Item("CompanyName").ToString
        End If
        ShowChart()

        ' Read-only users get the whole toolbar and the context menu disabled, and drops are refused.
        If Datasource.IsReadOnlyUser(Id) Then
            ToolStrip1.Enabled = False
            PictureBox1.AllowDrop = False
            ContextMenuStrip1.Enabled = False
        Else
            ToolStrip1.Enabled = True
            PictureBox1.AllowDrop = True
            ContextMenuStrip1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Detaches the handlers and disposes the tree and the picture box; Datasource is Nothing
    ''' afterwards, so ShowChart must not run again.
    ''' </summary>
    Sub CloseDown()
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        RemoveHandler Datasource.OnCompanyClicked, AddressOf OnOpenCompany
        RemoveHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
        RemoveHandler PictureBox1.DragEnter, AddressOf PictureBox1_DragEnter
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        If myTree IsNot Nothing Then myTree.Dispose()
        Datasource = Nothing
        PictureBox1.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the chart from scratch: it clears the old image and builder, collects the current
    ''' company's live contacts, finds the "XXX" top, then generates a new bitmap.
    ''' </summary>
    Private Sub ShowChart()
        Try
            If currentCompany = "" Then Exit Sub
            Dim row As DataRow

            topContact = ""
            ' Detaches the image from the control before disposing it, so the control never holds
            ' a disposed image.
            Dim oldImage As System.Drawing.Image = PictureBox1.Image
            PictureBox1.Image = Nothing
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If myTree IsNot Nothing Then myTree.Dispose()
            myTree = Nothing

            If dtTree IsNot Nothing Then dtTree.Dispose()
            dtTree = New TreeData.TreeDataTableDataTable

            For Each row In Datasource.ContactsTable.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                If row.Item("CompanyId").ToString <> currentCompany Then Continue For

                ' The first column is used as the node id, and an empty ChartParent becomes an
                ' empty string through ToString.
                dtTree.AddTreeDataTableRow(CStr(row(0)), _
                row.Item("ChartParent").ToString, row.Item("DisplayName").ToString, _
                row.Item("JobTitle").ToString)

                If row.Item("ChartParent").ToString = "XXX" Then
                    topContact = CStr(row(0))
                End If
            Next

            ' With no top contact the picture box stays empty, because the old image was already
            ' removed.
            If topContact = "" Then Exit Sub

            myTree = New TreeBuilder(dtTree)

            PictureBox1.BackColor = backColour
            myTree.BGColor = backColour

            Panel1.BackColor = backColour
            myTree.FontColor = fontColour
            myTree.BoxFillColor = boxColour
            myTree.LineColor = System.Drawing.Color.Gray
            PictureBox1.Image = System.Drawing.Image.FromStream(myTree.GenerateTree(topContact, System.Drawing.Imaging.ImageFormat.Bmp))

            ' Resizes the box to the generated image so the whole chart is shown at its own size.
            PictureBox1.Size = PictureBox1.Image.Size
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, clears ChartParent for every live contact of the current company. No row
    ''' is then marked "XXX", so ShowChart finds no top and shows an empty chart.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try

            If MessageBox.Show("Are you sure you want to clear the chart ?", "Clear Org Chart", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Dim row As DataRow

            For Each row In Datasource.ContactsTable.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                If row.Item("CompanyId").ToString <> currentCompany Then Continue For
                row.Item("ChartParent") = Nothing
                row.EndEdit()
            Next
            ShowChart()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only comma-separated text whose first field is "0", which is the "0,&lt;id&gt;"
    ''' format built in MouseMove. For example, "0,C17" splits into {"0","C17"}, and C17 is the
    ''' dragged contact.
    ''' </summary>
    Private Sub PictureBox1_DragDrop(sender As Object, e As DragEventArgs)
        Dim Data As DataObject = e.Data
        Dim Row As DataRow
        Dim parent As String
        Dim Vars() As String
        Dim clientPoint As Point
        Dim pRow As DataRow
        Dim pId As String

        Try
            If Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then

                Vars = Data.GetData(DataFormats.CommaSeparatedValue).split(",")

                If Vars(0) = "0" Then
                    ' dragged from tree
                    Row = Datasource.FindContact(Vars(1))

                    If Row Is Nothing Then Exit Sub
                    ' shouldn't happen

                    If topContact = "" Then
                        ' With no chart yet, the dropped contact becomes the top and joins the
                        ' current company if it had none.
                        Row("ChartParent") = "XXX"
                        If Row("CompanyId").ToString = "" Then
                            Row("CompanyId") = currentCompany
                        End If
                        Row.EndEdit()
                        ShowChart()
                        Exit Sub
                    End If

                    ' Drop coordinates are in screen space and are converted to picture box
                    ' coordinates before hit-testing.
                    clientPoint = New Point(e.X, e.Y)
                    clientPoint = PictureBox1.PointToClient(clientPoint)

                    parent = GetSelectedId(clientPoint)

                    ' A drop on empty space changes nothing.
                    If parent Is Nothing Then Exit Sub

                    ' Add mode refuses a drop whose target is the dragged contact or lies under
                    ' it, which would make a loop. For example, with A over B over C, dropping B
                    ' on C walks C→B, finds B and exits.
                    If mode = 0 Then
                        ' add mode - add the contact below the Node
                        If IsInSubtree(parent, Vars(1).ToString) Then Exit Sub
                        Row("ChartParent") = parent
                        If Row("CompanyId").ToString = "" Then
                            Row("CompanyId") = currentCompany
                        End If
                        Row.EndEdit()
                    Else
                        ' Replace mode - replace contact  & move previous contact to new Contact's parent

                        ' get old (dropped on) row
                        pRow = Datasource.FindContact(parent)
                        'pRow is null if dropping on root or
                        If pRow Is Nothing Then Exit Sub

                        ' get the parent of the dropped on row
                        pId = pRow("ChartParent").ToString

                        ' set the parent of the dropped on row to blank
                        pRow("ChartParent") = ""
                        ' The dropped-on contact is detached first; the dragged contact then takes
                        ' its old parent, and its children are moved under the dragged contact.
                        pRow.EndEdit()

                        ' if no parent then only new top is dropped on
                        If String.IsNullOrEmpty(pId) Then
                            Exit Sub
                        End If

                        ' set parent of new row to the parent of the dropped on row
                        Row("ChartParent") = pId
                        Row.EndEdit()

                        ' set any rows that referenced dropped on row to the new row
                        For Each pRow In Datasource.ContactsTable.Rows
                            ' Reuses pRow as the loop variable; deleted rows are skipped because
                            ' their values can't be read.
                            If pRow.RowState <> DataRowState.Deleted Then
                                If pRow("ChartParent").ToString = parent Then
                                    pRow("ChartParent") = Vars(1).ToString
                                End If
                                pRow.EndEdit()
                            End If
                        Next

                    End If

                    ShowChart()


                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks ChartParent links upward from id and returns True if rootId is met, counting id
    ''' itself. The walk stops at an empty parent, at "XXX" or at an unknown contact.
    ''' </summary>
    Private Function IsInSubtree(ByVal id As String, ByVal rootId As String) As Boolean
        Dim row As DataRow
        Do While Not String.IsNullOrEmpty(id) AndAlso id <> "XXX"
            If id = rootId Then Return True
            row = Datasource.FindContact(id)
            If row Is Nothing Then Return False
            id = row("ChartParent").ToString
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Returns the nodeID of the first Node, in document order, whose rectangle holds the point,
    ''' edges included. Returns Nothing when no box matches or when an error is reported.
    ''' </summary>
    Private Function GetSelectedId(ByVal point As Point) As String
        Dim node As XmlNode
        Dim rect As Rectangle
        Dim xmlList As XmlNodeList


        Try

            xmlList = myTree.xmlTree.SelectNodes("//Node")

            For Each node In xmlList

                rect = myTree.getRectangleFromNode(node)

                If point.X >= rect.Left And point.X <= rect.Right And point.Y >= rect.Top And point.Y <= rect.Bottom Then


                    Return node.Attributes("nodeID").InnerText

                End If

            Next node

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Nothing

    End Function

    Private Sub PictureBox1_DragEnter(sender As Object, e As DragEventArgs) Handles PictureBox1.DragEnter
        ' Accepts any drag that enters the picture box; DragDrop decides what to do with the data.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Removes only the clicked contact from the chart; its children still point at it.
    ''' </summary>
    Private Sub RemoveSelectedPersonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSelectedPersonToolStripMenuItem.Click
        If myTree Is Nothing Then Exit Sub
        ' Comparing with Nothing compares with the default point (0,0), so a right-click exactly
        ' at the origin counts as no click.
        If mouseDownPoint = Nothing Then Exit Sub
        Dim node As String

        node = GetSelectedId(mouseDownPoint)
        If node = Nothing Then Exit Sub

        Dim row As DataRow = Datasource.FindContact(node)
        If row IsNot Nothing Then
            row("ChartParent") = Nothing
            row.EndEdit()
            ShowChart()
        End If
    End Sub

    ''' <summary>
    ''' Makes the clicked contact the top and puts the previous top under it. For example, with A as
    ''' top, choosing D sets A's parent to D and D's to "XXX".
    ''' </summary>
    Private Sub MakeThisPersonTheTopEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MakeThisPersonTheTopEntryToolStripMenuItem.Click
        If myTree Is Nothing Then Exit Sub
        If mouseDownPoint = Nothing Then Exit Sub
        Dim node As String

        ' return the node on which the mouse was clicked
        node = GetSelectedId(mouseDownPoint)
        If node = Nothing Then Exit Sub

        Dim row As DataRow = Datasource.FindContact(node)
        If row IsNot Nothing Then
            If topContact <> "" AndAlso topContact <> node Then
                Dim oldTop As DataRow = Datasource.FindContact(topContact)
                If oldTop IsNot Nothing Then
                    oldTop("ChartParent") = node
                    oldTop.EndEdit()
                End If
            End If
            row("ChartParent") = "XXX"
            row.EndEdit()
            ShowChart()
        End If

    End Sub

    ''' <summary>
    ''' A style change recolours and then redraws, because the colours are only applied when a chart
    ''' is generated.
    ''' </summary>
    Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
        ShowChart()
    End Sub

    ''' <summary>
    ''' Any style name starting with "O" (case-sensitive) gets the blue and yellow scheme, and every
    ''' other name gets the grey one.
    ''' </summary>
    Private Sub Style(Style As String)
        If Style.StartsWith("O") Then
            backColour = (Color.FromArgb(187, 206, 230))
            fontColour = (SystemColors.WindowText)
            boxColour = (Color.FromArgb(255, 255, 213))
        Else
            backColour = Color.Gainsboro
            fontColour = Color.DimGray
            boxColour = Color.WhiteSmoke
        End If
    End Sub

    ''' <summary>
    ''' A right press only records the point for the context menu, while a left press picks the
    ''' contact to drag.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mouseDownPoint = New Point(e.X, e.Y)
            Exit Sub
        End If

        If myTree Is Nothing Then Exit Sub

        dragItem = GetSelectedId(New Point(e.X, e.Y))

        If dragItem = Nothing Then Exit Sub

        ' For example, with a 4x4 drag size and a press at (100,50), the rectangle starts at
        ' (98,48) and is 4x4.
        DragRectangle = New Rectangle(New Point(CInt(e.X - dragsize.Width / 2), CInt(e.Y - dragsize.Height / 2)), dragsize)

    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        If dragItem Is Nothing Then Exit Sub
        Dim data As DataObject = Nothing
        Dim Row As DataRow

        Try
            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
                If DragRectangle <> Rectangle.Empty And DragRectangle.Contains(e.X, e.Y) = False Then
                    ' June 2020 add if not root i.e. if no parent dont drag it
                    Row = Datasource.FindContact(dragItem)
                    If Row Is Nothing Then Exit Sub
                    If Row("ChartParent") <> "XXX" Then
                        ' Sends "0,<id>", which DragDrop parses; the top entry is never sent.
                        data = New DataObject(DataFormats.CommaSeparatedValue, "0," + Row(0))
                        PictureBox1.DoDragDrop(data, DragDropEffects.Copy)
                    End If
                    ' Cleared after any drag attempt, so a new press is needed before another
                    ' drag.
                    DragRectangle = Rectangle.Empty
                    dragItem = Nothing
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click

    End Sub

    ''' <summary>
    ''' The two mode buttons act as a pair: checking one unchecks the other and sets the drop mode.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ToolStripButton3.Checked = True
        ToolStripButton4.Checked = False
        mode = 0
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ToolStripButton3.Checked = False
        ToolStripButton4.Checked = True
        mode = 1
    End Sub

End Class
