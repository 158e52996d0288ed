' Builds and edits the company panel's side tree (time zone, star rating, sectors with their
' segments, and other users' hotlists) and handles the panel's link, checkbox and text-box events.
' ShowSegments rebuilds the tree from the current company row in BindingSource1 and from the
' dsData tables. Before building the sector nodes, SetSectorInstance makes sure the company's
' Sector field has a matching SectorInstances row. Handlers that change sectors, segments or stars
' commit the row and then call ShowSegments again. SectorsInTree leaves BindingSource2 filtered to
' the company's segment instances. Segments_Click applies its own filter and removes it before
' adding a row.
Imports RSMatchingEngine

Partial Public Class CompanyPanel
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ContextMenu1 As ContextMenu
    Friend WithEvents TreeView1 As TreeView
    Private WithEvents BindingSource2 As BindingSource

    ''' <summary>
    ''' Menu handler: the sender's index picks the menu text and its Tag holds the segment key. The
    ''' handler exits without change if the segment is unknown, if the company already has that
    ''' segment, or if a top-level tree node with a non-empty Tag shows the same text.
    ''' </summary>
    Private Sub Segments_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim newSegment As String = ContextMenu1.MenuItems(sender.index).Text
            Dim segmentId As String = sender.tag
            ' Rows.Find relies on the Segments table's primary key, so keys missing from the table
            ' end the handler here.
            If CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Segments").Rows.Find(segmentId) Is Nothing Then Exit Sub
            BindingSource2.Filter = $"ObjectId = '{companyId}' AND SegmentId = '{segmentId}'"
            ' A nonzero Count counts as True, so a duplicate segment instance for this company is
            ' never added.
            If BindingSource2.Count Then Exit Sub
            ' no need to continue
            For Each advert As TreeNode In TreeView1.Nodes
                If advert.Tag <> "" AndAlso advert.Text = newSegment Then Exit Sub
            Next
            ' The filter is cleared before AddNew so that the new row is not hidden by it; columns
            ' are instance key, company key, segment key.
            BindingSource2.RemoveFilter()
            Dim dvRow As DataRowView = BindingSource2.AddNew()
            dvRow(0) = RSObjectModel.Application.Factory.GetStringKey
            dvRow(1) = companyId
            dvRow(2) = segmentId
            dvRow.EndEdit()

            ' Rebuilding places the new segment under its sector. Resetting the colour removes the
            ' LawnGreen mark that OnMandatoryField sets for a missing segment.
            ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
            TreeView1.BackColor = SystemColors.Window
            BindingSource1.Current("Segment") = newSegment
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Id is the current company. Top-level nodes are added in this order: time
    ''' zone, star rating, sectors, then "Hotlisted By".
    ''' </summary>
    Private Sub ShowSegments(ByVal Id As String, sector As String)
        ' The array index is the rating itself, 0 to 5, so a rating of 3 shows "* * *".
        Dim StarRatings() As String = New String() {"No Stars", "*", "* *", "* * *", "* * * *", "* * * * *"}
        Try
            If Id <> companyId Then Exit Sub
            TreeView1.Nodes.Clear()
            If DataSource.CompaniesTable.Columns.Contains("TimeZoneName") AndAlso Not String.IsNullOrEmpty(BindingSource1.Current("TimeZoneName").ToString) Then
                Dim tNode As New System.Windows.Forms.TreeNode(BindingSource1.Current("TimeZoneName").ToString())
                TreeView1.Nodes.Add(tNode)
            End If
            If DataSource.CompaniesTable.Columns.Contains("StarRating") AndAlso Not CType(BindingSource1.Current, DataRowView).Row.IsNull("StarRating") Then
                Dim ratingNode As New System.Windows.Forms.TreeNode("Star Rating")
                TreeView1.Nodes.Add(ratingNode)

                ' Ratings above 5 are clamped in the bound row itself, so a stored 7 becomes 5 and
                ' shows five stars instead of overrunning the array.
                If CInt(BindingSource1.Current("StarRating")) > 5 Then BindingSource1.Current("StarRating") = 5

                Dim starsNode As New TreeNode(StarRatings(BindingSource1.Current("StarRating")))
                starsNode.ForeColor = Color.Red
                ratingNode.Nodes.Add(starsNode)
            End If


            ' Must run before SectorsInTree so that the company's current Sector appears as a node
            ' even when no instance row existed yet.
            SetSectorInstance()
            SectorsInTree(companyId, TreeView1)

            ' Type 1 rows for this company owned by other users; quotes in the login name are
            ' doubled for the filter expression.
            Dim hotlists() As DataRow = dsData.Tables("HotLists").Select($"Type = 1 AND ObjectID = '{companyId}' AND Username <> '{RRdata.sLogInName.Replace("'", "''")}'")
            If hotlists.Length > 0 Then
                Dim node, hotListNode As TreeNode
                node = New TreeNode
                node.Text = "Hotlisted By"
                ' An empty Tag marks a header node, which the duplicate check in Segments_Click
                ' ignores.
                node.Tag = ""
                TreeView1.Nodes.Add(node)
                For Each dr As DataRow In hotlists
                    hotListNode = New TreeNode
                    hotListNode.Text = dr("Username").ToString()
                    hotListNode.Tag = ""
                    hotListNode.Name = "Hotlisted"
                    node.Nodes.Add(hotListNode)
                Next
            End If
            TreeView1.ExpandAll()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The ByRef parameter shadows the form's TreeView1. Each sector node's Tag is its
    ''' SectorInstances key and its Name is "SectorInstances". Each segment node's Tag is its
    ''' instance key and its Name is "SgmtInstances". Button1_Click uses these Names and Tags to
    ''' find the row to delete.
    ''' </summary>
    Private Sub SectorsInTree(ByVal Id As String, ByRef TreeView1 As System.Windows.Forms.TreeView)
        Dim dt As DataTable = dsData.Tables("SectorInstances")
        ' With no instance rows at all, the Sectors header is not added.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim segtable As DataTable = RSObjectModel.Application.CustomTables.Tables("Segments")
        ' After this filter, BindingSource2 stays restricted to this company's segment instances
        ' for the nested loop below and for later callers.
        BindingSource2.ResetBindings(False)
        BindingSource2.Filter = $"ObjectId = '{Id}'"
        Dim sectorNode As New TreeNode("Sectors")
        sectorNode.Name = "SectorHeader"
        sectorNode.Tag = ""
        TreeView1.Nodes.Add(sectorNode)
        Try
            Dim SectorRow As DataRow
            Dim SectorNode2 As TreeNode
            Dim SegmentRow As DataRow
            For Each row As DataRow In dt.Rows
                ' Rows marked deleted, for example by Button1_Click, are skipped, since reading
                ' their fields would throw.
                If row.RowState = DataRowState.Deleted Then Continue For
                If Not row("ObjectId").ToString.Equals(Id) Then Continue For
                ' Find looks the sector up by its key through dtSectors' primary key; instances
                ' whose sector no longer exists get no node.
                SectorRow = RRdata.dtSectors.Rows.Find(row("SectorId").ToString)
                If SectorRow Is Nothing Then Continue For
                SectorNode2 = New TreeNode(SectorRow("Sector").ToString)
                SectorNode2.Tag = row(0).ToString
                SectorNode2.Name = "SectorInstances"
                ' Blue marks the sector that matches the company's own Sector field.
                If SectorRow("Sector").ToString.Equals(BindingSource1.Current("Sector").ToString) Then SectorNode2.ForeColor = Color.Blue
                sectorNode.Nodes.Add(SectorNode2)
                If BindingSource2.Count Then
                    For Each r As DataRowView In BindingSource2
                        SegmentRow = segtable.Rows.Find(r("SegmentId").ToString)
                        If SegmentRow Is Nothing Then Continue For
                        ' A segment is nested under this sector only when its SectorId matches the
                        ' sector of this instance row.
                        If SegmentRow("SectorId").ToString.Equals(row("SectorId").ToString) Then
                            Dim SegmentNode As New TreeNode()
                            SegmentNode.Text = SegmentRow("Segment").ToString
                            SegmentNode.Tag = r.Item(0)
                            SegmentNode.Name = "SgmtInstances"
                            SectorNode2.Nodes.Add(SegmentNode)

                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a SectorInstances row (key, company, sector id) when the company's Sector names a known
    ''' sector and no current row links them. An empty Sector or an unknown name adds nothing.
    ''' </summary>
    Private Sub SetSectorInstance()
        If Not String.IsNullOrEmpty(BindingSource1.Current("Sector").ToString) Then
            Dim sectorId As String = GetSectorId(BindingSource1.Current("Sector").ToString)
            If sectorId IsNot Nothing Then
                ' Select sees only current rows, so a deleted instance for the same sector does
                ' not stop a new one being added.
                If dsData.Tables("SectorInstances").Select($"SectorId='{sectorId}' AND ObjectId='{companyId}'").Length = 0 Then
                    With dsData.Tables("SectorInstances")
                        Dim dr As DataRow = .NewRow
                        dr(0) = RSObjectModel.Application.Factory.GetStringKey
                        dr(1) = companyId
                        dr(2) = sectorId
                        .Rows.Add(dr)
                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first sector with this exact name and returns its first column as the key, or
    ''' Nothing if none match. A name such as O'Neil is filtered as O''Neil.
    ''' </summary>
    Private Function GetSectorId(ByVal sector As String) As String
        Dim rows() As DataRow
        rows = RRdata.dtSectors.Select($"Sector = '{sector.Replace("'", "''")}'")
        If rows.Length Then
            Return rows(0)(0).ToString
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes the selected node's row, using the node Name as the dsData table name and the Tag as
    ''' its key. For sector nodes, it can also delete the sector from the company's contacts in the
    ''' database.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' {0} is the sector key and {1} the company key. The statement removes SectorInstances
        ' rows belonging to contacts whose CompanyId is this company.
        Dim strDelSectors As String = "DELETE FROM SectorInstances FROM Contacts INNER JOIN SectorInstances ON Contacts.ContactId = SectorInstances.ObjectId Where SectorId='{0}' AND ObjectId=Contacts.ContactId AND CompanyId='{1}'"
        Try
            Dim table As String = TreeView1.SelectedNode.Name
            Dim Id As String = TreeView1.SelectedNode.Tag
            Dim row As DataRow = dsData.Tables(TreeView1.SelectedNode.Name).Rows.Find(TreeView1.SelectedNode.Tag)
            ' Header nodes find no row. Delete only marks the row, and SectorsInTree then skips
            ' it.
            If row IsNot Nothing Then row.Delete()
            If TreeView1.SelectedNode.Text.ToString.Equals(BindingSource1.Current("Sector").ToString) Then
                ' Clearing Sector matters: otherwise SetSectorInstance would add a fresh instance
                ' for the same sector when the tree is rebuilt.
                BindingSource1.Current("Sector") = ""
                BindingSource1.EndEdit()
            End If

            If String.Equals(table, "SectorInstances") Then
                Dim SectorId As String = Nothing
                If MessageBox.Show("Do you want to delete this sector from the company clients and candidates ?", "Sector Delete", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' The sector key is found by name. If nothing matches, SectorId stays Nothing
                    ' and an empty string goes into the SQL.
                    For Each drSector As DataRow In RRdata.dtSectors.Rows
                        If String.Equals(drSector("Sector").ToString, TreeView1.SelectedNode.Text) Then
                            SectorId = drSector(0).ToString
                            Exit For
                        End If
                    Next
                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(strDelSectors, If(SectorId, "").Replace("'", "''"), If(companyId, "").Replace("'", "''")))
                End If
            End If
            ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A Tag of 0 stores DBNull, so the rebuilt tree shows no rating node; other values are stored
    ''' as given.
    ''' </summary>
    Private Sub Stars_Click(sender As Object, e As EventArgs)
        Try
            If sender.tag = 0 Then
                BindingSource1.Current("StarRating") = DBNull.Value
            Else
                BindingSource1.Current("StarRating") = sender.tag
            End If
            BindingSource1.EndEdit()
            ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commits the bound row when either box loses focus; the telephone check runs only for a
    ''' sender named TextBox4.
    ''' </summary>
    Private Sub TextBox_Leave(sender As Object, e As EventArgs) Handles TextBox14.Leave, TextBox10.Leave
        If CType(sender, TextBox).Name = "TextBox4" Then
            CheckTels()
        End If
        BindingSource1.EndEdit()
    End Sub


    ''' <summary>
    ''' The format is set so the picker shows a date once a value is picked. Only the date part is
    ''' stored, and EndEdit runs on both sides of the assignment.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)
        BindingSource1.EndEdit()
        DateTimePicker1.CustomFormat = "dd MMM yyyy"
        BindingSource1.Current("DateNextCall") = DateTimePicker1.Value.Date
        BindingSource1.EndEdit()
    End Sub

#Region "Client Agreed Terms"


    ''' <summary>
    ''' Raised for this company only. For the companies table it colours the first top-level control
    ''' whose first binding member matches the field name, ignoring case. Segment and address fields
    ''' colour the tree and the address list instead.
    ''' </summary>
    Private Sub OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)
        If companyId = Id Then
            Dim tablename As String = table.Trim.ToLower
            If tablename = "companies" Then
                For Each ctrl As Control In Controls
                    If ctrl.DataBindings.Count > 0 Then
                        If ctrl.DataBindings(0).BindingMemberInfo.BindingMember.ToLower = field.Trim.ToLower Then
                            ctrl.BackColor = Color.LawnGreen
                            ctrl.ForeColor = Color.Black
                            Exit For
                        End If
                    End If
                Next
            ElseIf tablename = "sgmtinstances" Then
                TreeView1.BackColor = Color.LawnGreen
            ElseIf tablename = "addresses" Then
                ListBox1.BackColor = Color.LawnGreen
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handler for the ClientTerms dialog: ticks CheckBox1 when terms are agreed for this company.
    ''' </summary>
    Private Sub OnTermsAgreed(ByVal Id As String)
        If Id = companyId Then
            CheckBox1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Only unchecking acts: it deletes the ClientTerms rows whose ContactId is this company. The
    ''' local table is cleared only if the delete succeeds.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not CheckBox1.Checked Then
                If Not RRdata.DataSave.SQLNonQuery(String.Format("Delete From ClientTerms Where ContactId = '{0}'", If(companyId, "").Replace("'", "''"))) Then
                    MessageBox.Show("The Agreed Terms record could not be deleted")
                    Exit Sub
                End If
                dsData.Tables("ClientTerms").Clear()
                RSObjectModel.Application.ShowStatus(Me, "Agreed Terms record deleted")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the typed number, with spaces removed, to the stored TelNo, which still holds the
    ''' old value. For example, typed "01234 567" against stored "01234567" gives no prompt. After
    ''' EndEdit, TelNo holds the new value.
    ''' </summary>
    Private Sub CheckTels()
        If TextBox4.Text.Trim <> "" AndAlso BindingSource1.Current("TelNo").ToString() <> TextBox4.Text.Replace(" ", "") Then
            If DataSource.ContactsTable.Rows.Count Then
                Dim result As DialogResult = MessageBox.Show("Do you want to update all the Client/Candidate work telephone numbers for this Company?", "Telephone Number Changed", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.No Then Exit Sub
                BindingSource1.EndEdit()
                For Each rowCon As DataRow In DataSource.ContactsTable.Rows
                    If rowCon("CompanyId").ToString = companyId Then
                        ' WorkTel gets the number with spaces stripped, while TelTemplate keeps it
                        ' as entered.
                        rowCon("WorkTel") = BindingSource1.Current("TelNo").ToString.Trim.Replace(" ", "")
                        rowCon("TelTemplate") = BindingSource1.Current("TelNo").ToString
                        rowCon.EndEdit()
                    End If
                Next
            End If
        End If

    End Sub

#End Region

#Region "BackGround color"

    ''' <summary>
    ''' Applies the UI style, then the colour of the status row (StatusType 3) matching the
    ''' company's status. Labels, checkboxes and link labels of exactly those types copy the form
    ''' colour. A true Embargoed value then overrides everything with red.
    ''' </summary>
    Private Sub SetBackGround()
        Try
            Dim view As DataView = Nothing
            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
                Style(RSObjectModel.Application.UIStyle)
            End If
            'status
            If ComboBox1.Text <> "" Then
                ' Exiting here also skips the embargo colour below.
                If Not dsData.Tables("Companies").Columns.Contains("CompanyStatus") Then Exit Sub
                view = RRdata.menuSource.CompanyStatus()
                If view IsNot Nothing Then
                    view.RowFilter = String.Format("StatusValue = '{0}' AND StatusType = 3", BindingSource1.Current("CompanyStatus").ToString.Replace("'", "''"))
                    If view.Count Then
                        If Not view(0).Row.IsNull("BackColour") Then
                            ' BackColour is stored as a single ARGB integer.
                            BackColor = Color.FromArgb(CInt(view(0)("BackColour")))
                        End If
                        For Each ctrl As Control In Controls
                            If ctrl.GetType Is GetType(Label) Or ctrl.GetType Is GetType(CheckBox) Or ctrl.GetType Is GetType(LinkLabel) Then
                                ctrl.BackColor = Me.BackColor
                            End If
                        Next
                    End If
                    view.Dispose()

                End If
            End If


            If DataSource.CompaniesTable.Columns.Contains("Embargoed") Then
                ' A null Embargoed leaves the status colour in place.
                If CType(BindingSource1.Current.Row, DataRow).IsNull("Embargoed") Then Exit Sub
                If BindingSource1.Current("Embargoed") Then BackColor = Color.FromArgb(252, 64, 83)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The selection is committed first because SetBackGround reads CompanyStatus from the current
    ''' row.
    ''' </summary>
    Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs)
        BindingSource1.EndEdit()
        SetBackGround()

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        BindingSource1.EndEdit()
        Dim frmName As New CompanyName(BindingSource1.Current("CompanyName"))
        AddHandler frmName.CompanyRef, AddressOf OnCompanyNameEntered
        frmName.ShowDialog()
        frmName.Dispose()

    End Sub


    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Dim row As DataRow = Nothing
            BindingSource1.EndEdit()

            ' Looks up the company's Main address, matching ContactId to the company key in column
            ' 0. If none exists, a new address row is created, and it is deleted again if the
            ' dialog is cancelled.
            Dim rows() As DataRow = dsData.Tables("Addresses").Select($"ContactId = '{BindingSource1.Current(0)}' AND Department = 'Main'")
            Dim Id As String
            If rows.Length Then
                Id = rows(0)(0)
            Else
                row = DataSource.GetNewAddress
                row(1) = BindingSource1.Current(0)
                row("Department") = "Main"
                Id = row(0)
            End If
            Dim dlg As New ContactAddress(Id, "Addr", DataSource)
            AddHandler dlg.AddressChange, AddressOf OnAddressChanged
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ShowAddress()
                ' Passes the address key and the company key to listeners.
                RaiseEvent CompanyAddressEntered(Id, companyId)
            Else
                If row IsNot Nothing Then row.Delete()
            End If
            dlg.Dispose()
        Catch sErr As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        BindingSource1.EndEdit()
        Dim dlg As New Skills(companyId)
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub


    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Runs only after setup and while a current row exists. The handler is removed once the
        ' dialog closes.
        If bAlreadySetup AndAlso BindingSource1.Position <> -1 Then
            BindingSource1.EndEdit()
            Dim dlg As ClientTerms = RSObjectModel.Application.Factory.GetClientTerms(companyId)
            AddHandler dlg.TermsAgreed, AddressOf OnTermsAgreed
            dlg.ShowDialog()
            RemoveHandler dlg.TermsAgreed, AddressOf OnTermsAgreed
            dlg.Dispose()
        End If

    End Sub

    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Dim frmUsers As UsersExplorer = Nothing
        Dim name As String
        Try
            ' Either the username-change right or manager status allows the change.
            If Not CType(RSObjectModel.Application.Settings, Settings).CanChangeUsername AndAlso Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then Exit Sub
            ' The previous owner is kept for the log entry.
            name = TextBox5.Text

            frmUsers = New UsersExplorer

            If frmUsers.ShowDialog = DialogResult.Cancel Then
                frmUsers.Dispose()
                Exit Sub
            End If

            TextBox5.Text = frmUsers.SelectedUser
            BindingSource1.EndEdit()
            frmUsers.Dispose()
            Dim result As DialogResult = MessageBox.Show("Do you also want to change the owner of the clients and candidates in this company ?", "Owner Change", MessageBoxButtons.YesNo)

            If result = DialogResult.Yes Then
                ' Every row in ContactsTable for this company is given the new owner.
                For Each crow As DataRow In DataSource.ContactsTable.Rows
                    If crow("CompanyId").ToString = companyId Then
                        crow("Username") = TextBox5.Text
                        crow.EndEdit()
                    End If
                Next
            End If
            ' The log entry is written whether or not the contacts were updated. Any exception
            ' ends in the database message.
            DataSource.CreateLog(LogType.Company, BindingSource1.Current(0), "User changed from " & name & " to " & TextBox5.Text & " by " & RRdata.sLogInName, "", 1, DateTime.Now, "")
        Catch ex As Exception
            MessageBox.Show("You may need to update your database")

        Finally
        End Try
    End Sub

    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        BindingSource1.EndEdit()
        ' The event is raised only when TextBox3 is not empty.
        If Not TextBox3.Text = "" Then
            RaiseEvent ShowWebSite()
        End If
    End Sub

End Class
