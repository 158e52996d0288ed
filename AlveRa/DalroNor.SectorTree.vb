' Builds a summary tree for the contact in BindingSource1's current row and lets the user edit
' parts of the record from that tree. ShowTreePanel clears the tree and appends sections in a
' fixed order: time zone, star rating, sectors and segments, experience, clearances, languages,
' hotlist users and nationality. When a "SectorInstances" table is loaded, SetSectorInstance draws
' the prime-sector branch and returns its id, and SectorsInTree uses that id to leave it out of
' "Other Sectors". Otherwise the sectors are grouped from segment-membership rows. BindingSource2
' is shared by all three sector routines, and each one re-filters it before iterating. Node Name
' and Tag carry meaning: the handlers dispatch on Name, read row keys or sector ids from Tag, and
' call ShowTreePanel again after changing data.
Partial Public Class DalroNor
	Inherits System.Windows.Forms.Form

	Private WithEvents BindingSource2 As System.Windows.Forms.BindingSource
	Private WithEvents TreeView1 As System.Windows.Forms.TreeView

	''' <summary>
	''' Does nothing unless Id equals sContactId. Any exception shows the full exception text in a
	''' message box and leaves the tree as far as it had been built.
	''' </summary>
	Public Sub ShowTreePanel(ByVal Id As String)

		Dim parentNode As TreeNode
		Dim childNode As TreeNode

		Dim drSegment As DataRow
		Dim drSector As DataRow
		Dim drView As DataView
		Dim tn As TreeNode
		Try
			If Id <> sContactId Then
				Exit Sub
			End If

			' Because the tree is cleared first, every call redraws it in full, so handlers can
			' refresh the panel just by calling this method again.
			Me.TreeView1.Nodes.Clear()

			'add timezone name to first node
			If Datasource.ContactsTable.Columns.Contains("TimeZoneName") Then
				If Not String.IsNullOrEmpty(BindingSource1.Current("TimeZoneName").ToString) Then
					Dim tzNode As TreeNode = New TreeNode(BindingSource1.Current("TimeZoneName").ToString)
					Me.TreeView1.Nodes.Add(tzNode)
				End If
			End If

			If Datasource.ContactsTable.Columns.Contains("StarRating") Then
				Dim sDateStarSet As String = ""
				If Datasource.ContactsTable.Columns.Contains("DateStarsSet") Then
					If Not CType(Me.BindingSource1.Current, DataRowView).Row.IsNull("DateStarsSet") Then
						' The date is written as day, abbreviated month and four-digit year in
						' square brackets. When DateStarsSet is null, the label is "Star Rating "
						' with a trailing space.
						sDateStarSet = "[" & CDate(BindingSource1.Current("DateStarsSet")).ToString("dd MMM yyyy") & "]"
					End If
				End If
				If Not CType(Me.BindingSource1.Current, DataRowView).Row.IsNull("StarRating") Then
					' A rating of zero or less adds no section. For example, a rating of 3 gives a
					' "Star Rating" node with a red child "< 3 >".
					If CInt(BindingSource1.Current("StarRating")) > 0 Then
						Dim lNode As New TreeNode("Star Rating " & sDateStarSet)
						Me.TreeView1.Nodes.Add(lNode)
						Dim iNode As New TreeNode("< " & BindingSource1.Current("StarRating").ToString & " >")
						iNode.ForeColor = Color.Red
						lNode.Nodes.Add(iNode)
					End If
				End If
			End If

			Dim primeSectorId As String
			' Chooses one of two sector layouts. With SectorInstances loaded, the tree gets a
			' "Prime Sector" branch plus "Other Sectors". Without it, a single "Sectors" header is
			' used, and its first child is the prime sector name.
			If ds.Tables.Contains("SectorInstances") Then
				primeSectorId = SetSectorInstance()
				' SectorsInTree skips instances whose SectorId equals the returned id. That id is
				' an empty string when the prime sector is blank or not in the sectors list.
				SectorsInTree(Id, TreeView1, primeSectorId)
			Else
				If Not String.IsNullOrEmpty(BindingSource1.Current("Sector").ToString) Then

					' add segments for this candidate as child nodes of parent node
					Dim oSegments As DataTable = RSObjectModel.Application.CustomTables.Tables.Item("Segments")
					Dim oSectors As DataTable = RSObjectModel.Application.CustomTables.Tables.Item("Sectors")

					Me.BindingSource2.ResetBindings(False)
					' Limits the membership rows to this contact. ResetBindings runs first so that
					' the enumeration below sees current data.
					Me.BindingSource2.Filter = String.Format("ObjectId = '{0}'", Id)

					parentNode = New TreeNode("Sectors")
					parentNode.Name = "SectorHeader"
					parentNode.Tag = ""
					Me.TreeView1.Nodes.Add(parentNode)

					' The prime sector is added as the first child, so parentNode.Nodes(0) further
					' down refers to it.
					tn = New TreeNode(BindingSource1.Current("Sector").ToString)
					tn.Name = tn.Text
					tn.ForeColor = Color.Blue
					parentNode.Nodes.Add(tn)

					For Each row As DataRowView In Me.BindingSource2
						'get segment name
						drSegment = oSegments.Rows.Find(row("SegmentId"))
						If drSegment IsNot Nothing Then
							'get parent sector name
							drSector = oSectors.Rows.Find(drSegment(2)) 'no sector Id column in Sector Membership table
							If drSector IsNot Nothing Then
								' Prime-sector segments are added by the loop below.
								If String.Equals(drSector(1).ToString, BindingSource1.Current("Sector").ToString, StringComparison.OrdinalIgnoreCase) Then Continue For

								'Group by sector add a sector node and add segment as its child.
								If Not parentNode.Nodes.ContainsKey(drSector(1)) Then
									'we haven't added this sector node to the tree
									tn = New TreeNode
									' The sector name is used as the node Name so that ContainsKey
									' finds the group on later rows. Two segments of the same
									' non-prime sector therefore end up under one node.
									tn.Name = drSector(1)
									tn.Text = drSector(1)
									parentNode.Nodes.Add(tn)
								Else   'we already added this sector, set tn to the treenode with same name
									tn = parentNode.Nodes.Find(drSector(1), True)(0)
								End If

								'add a child node for the segment
								childNode = New TreeNode()
								childNode.Text = drSegment("Segment").ToString.Trim
								' Tag holds the membership row's first column, which identifies
								' that row.
								childNode.Tag = row(0)
								childNode.Name = "SgmtInstances"
								tn.Nodes.Add(childNode)

							End If
						End If
					Next row

					'get any instances for this record for the primary sector
					Dim oRows As DataRow() = oSectors.Select(String.Format("Sector = '{0}'", Replace(BindingSource1.Current("Sector").ToString, "'", "''")))
					' Only the first sector row with the prime sector's name is used. If no such
					' row exists, the prime sector node stays without segment children.
					If oRows.Length > 0 Then
						For Each row As DataRowView In Me.BindingSource2
							'get segment name
							drSegment = oSegments.Rows.Find(row("SegmentId"))
							If drSegment IsNot Nothing Then
								'get parent sector name
								If drSegment("SectorId").ToString = oRows(0)(0) Then
									childNode = New TreeNode()
									childNode.Text = drSegment("Segment")
									childNode.Tag = row(0)
									childNode.Name = "SgmtInstances"
									' Nodes(0) is the prime sector node added above, so segments
									' of the prime sector nest beneath it.
									parentNode.Nodes(0).Nodes.Add(childNode)
								End If
							End If
						Next row
					End If
				End If
			End If

			' ExpandAll covers only the sections added so far. The sections added later call
			' Expand on their own nodes.
			Me.TreeView1.ExpandAll()

			If Datasource.ContactsTable.Columns.Contains("ExperienceInYears") Then
				If BindingSource1.Current("ExperienceInYears") IsNot DBNull.Value Then
					Dim ltNode As New TreeNode("Experience")
					Me.TreeView1.Nodes.Add(ltNode)
					' For example, 7 years with a DateExperienceSet value gives "7 years "
					' followed by the bracketed date.
					ltNode.Nodes.Add(New TreeNode(BindingSource1.Current("ExperienceInYears").ToString & " years "))
					If BindingSource1.Current("DateExperienceSet") IsNot DBNull.Value Then
						ltNode.Nodes(0).Text &= "[" & CDate(BindingSource1.Current("DateExperienceSet")).ToString("dd MMM yyyy") & "]"
					End If
					ltNode.Expand()
				End If
			End If

			'CERTIFICATES
			If ds.Tables.Contains("Certifications") Then

				' When the current row's second column is not boxed as an Integer, the method
				' leaves here. The languages, hotlist and nationality sections are then not added.
				If BindingSource1.Current(1).GetType IsNot GetType(Integer) Then Exit Sub
				'temp staff or the setting!
				If BindingSource1.Current(1) = TableItem.Candidate Or RRdata.dtSettings.Select.Count(Function(p) p("Id") = 237) > 0 Then

					If Datasource.ContactsTable.Columns.Contains("HasCertifications") Then
						If BindingSource1.Current("HasCertifications") Is DBNull.Value Then
							' A null flag is written back into the current row as False before it
							' is tested.
							BindingSource1.Current("HasCertifications") = False
						End If
						If CBool(BindingSource1.Current("HasCertifications")) Then
							' Certifications are fetched only when the local table is empty.
							' AcceptChanges marks the fetched rows Unchanged before they are
							' merged into ds.
							If ds.Tables("Certifications").Rows.Count = 0 Then
								Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Certifications", String.Format("ContactId = '{0}'", Replace(Id, "'", "''")))
								dt.AcceptChanges()
								ds.Merge(dt)
								dt.Dispose()
							End If

							parentNode = New TreeNode()
							parentNode.Text = "Clearances"
							Certifications.Tag = Nothing
							Me.TreeView1.Nodes.Add(parentNode)

							For Each drRow As DataRow In ds.Tables("Certifications").Rows
								' Deleted rows are skipped because reading their current values
								' throws. Certifications whose CertificateId has no match in the
								' lookup table add no child.
								If drRow.RowState = DataRowState.Deleted Then Continue For
								childNode = New TreeNode()
								Dim drCertificate As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Rows.Find(drRow("CertificateId"))
								If drCertificate IsNot Nothing Then
									If String.IsNullOrEmpty(drRow("CertificateReference").ToString) Then
										childNode.Text = drCertificate("Certificate").ToString
									Else
										' For example, a reference of "A1" gives "<certificate
										' name> - A1". An empty reference leaves the certificate
										' name alone.
										childNode.Text = drCertificate("Certificate").ToString & " - " & drRow("CertificateReference").ToString
									End If
									childNode.Tag = drRow(0)
									childNode.Name = "Certifications"
									parentNode.Nodes.Add(childNode)
								End If
							Next

							parentNode.Expand()
						End If
					End If
				End If

			End If

			'understand languages "42"
			drView = New DataView(Datasource.AttachmentsTable)
			' Each matching attachment row becomes one language child. Its Ref column is looked up
			' in the Status table to get the display text.
			drView.RowFilter = String.Format("AttachmentType = 42 AND Id = '{0}'", sContactId)
			If drView.Count > 0 Then

				parentNode = New TreeNode() With {.Text = "Languages", .Tag = ""}
				Me.TreeView1.Nodes.Add(parentNode)

				Dim status As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Status")
				For Each _view As DataRowView In drView
					Dim row As DataRow = status.Rows.Find(_view("Ref").ToString)
					If row IsNot Nothing Then
						Dim suffix As String = _view("Text").ToString
						' For example, StatusValue "French" with Text "Fluent" gives "French
						' (Fluent)", and an empty Text gives just "French". The node's Tag is the
						' attachment row's first column, which TreeView1_AfterSelect uses with
						' Rows.Find.
						If Not String.IsNullOrEmpty(suffix) Then suffix = " (" & suffix & ")"
						childNode = New TreeNode() With {.Text = row("StatusValue").ToString & suffix, .Tag = _view(0), .Name = "Attachments"}
						parentNode.Nodes.Add(childNode)
					End If
				Next

				parentNode.Expand()

			End If
			drView.Dispose()

			'users that have hotlisted the candidate
			Dim drowRows() As DataRow = ds.Tables("HotLists").Select(String.Format("Type = 0 AND ObjectID = '{0}' AND Username <> '{1}'", sContactId, Replace(RRdata.sLogInName, "'", "''")))
			If drowRows.Length > 0 Then
				Dim node As New TreeNode
				node.Text = "Hotlisted By"
				node.Tag = Nothing
				Me.TreeView1.Nodes.Add(node)

				For Each drrow As DataRow In drowRows
					Dim dNode As New TreeNode
					dNode.Text = drrow("Username").ToString
					dNode.Tag = Nothing
					dNode.Name = "Hotlisted"
					node.Nodes.Add(dNode)
				Next

				node.Expand()
			End If

			'candidate nationality
			If CInt(drContact(1)) = TableItem.Candidate Then
				Dim sNationality As String
				Dim sNationality2 As String
				If drCandidate Is Nothing Then
					sNationality = RRdata.DataServer.GetItem("Candidates", sContactId, "Nationality")
					sNationality2 = RRdata.DataServer.GetItem("Candidates", sContactId, "Nationality2")
				Else
					sNationality = drCandidate("Nationality").ToString
					sNationality2 = drCandidate("Nationality2").ToString
				End If

				' The header appears if either value is non-empty, and each child is added only
				' for its own non-empty value.
				If Not String.IsNullOrEmpty(sNationality) Or Not String.IsNullOrEmpty(sNationality2) Then

					Dim entryNode As New TreeNode
					entryNode.Text = "Nationality"
					entryNode.Tag = Nothing
					Me.TreeView1.Nodes.Add(entryNode)

					Dim centryNode As TreeNode
					If Not String.IsNullOrEmpty(sNationality) Then
						centryNode = New TreeNode()
						centryNode.Name = "Nationality"
						centryNode.Tag = Nothing
						centryNode.Text = sNationality
						entryNode.Nodes.Add(centryNode)
					End If
					If Not String.IsNullOrEmpty(sNationality2) Then
						centryNode = New TreeNode()
						centryNode.Name = "Nationality2"
						centryNode.Tag = Nothing
						centryNode.Text = sNationality2
						entryNode.Nodes.Add(centryNode)
					End If
					entryNode.Expand()
				End If
			End If

		Catch ex As Exception
			MessageBox.Show(ex.ToString)
			Exit Sub
		End Try

	End Sub
	''' <summary>
	''' Draws the prime-sector branch and returns the prime sector's id. When the Sector column is
	''' blank, nothing is added and the result is an empty string. When the name is not in the
	''' sectors list, a "Not in Sectors list" header with a "notlisted" child is added, with no
	''' segments, and the result is still empty.
	''' </summary>
	Private Function SetSectorInstance() As String

		' sectors are set up as child nodes of parent node
		Dim parentSector As TreeNode = Nothing
		Dim childSector As TreeNode = Nothing

		If Not String.IsNullOrEmpty(BindingSource1.Current("Sector").ToString) Then

			parentSector = New TreeNode
			parentSector.Tag = Nothing
			parentSector.Name = "SectorHeader"
			childSector = New TreeNode
			childSector.Name = "SectorInstances"
			childSector.ForeColor = Color.Blue

			'get any instances of prime sector for this record
			Dim sectorId As String = GetSectorId(BindingSource1.Current("Sector").ToString)
			If String.IsNullOrEmpty(sectorId) Then
				parentSector.Text = "Prime Sector (Not in Sectors list)"
				Me.TreeView1.Nodes.Add(parentSector)

				childSector.Name = "notlisted"
				childSector.Text = BindingSource1.Current("Sector").ToString
				childSector.Tag = Nothing
				parentSector.Nodes.Add(childSector)

				SetSectorInstance = sectorId
			Else
				parentSector.Text = "Prime Sector"
				Me.TreeView1.Nodes.Add(parentSector)

				' If this contact has no instance row for the prime sector, a new row is added to
				' the local table. Its columns are a new key, the contact and the sector, so just
				' drawing the tree can leave an Added row behind.
				Dim drows As DataRow() = ds.Tables("SectorInstances").Select(String.Format("SectorId='{0}' AND ObjectId='{1}'", sectorId, sContactId))
				Dim primarySSId As String
				If drows.Length = 0 Then
					Dim dtSS As DataTable = ds.Tables("SectorInstances")
					Dim drSS As DataRow = dtSS.NewRow
					drSS(0) = RSObjectModel.Application.Factory.GetStringKey
					drSS(1) = sContactId
					drSS(2) = sectorId
					dtSS.Rows.Add(drSS)
					primarySSId = drSS(0).ToString
				Else
					primarySSId = drows(0)(0).ToString
				End If

				' get segment instances for the prime sector
				Me.BindingSource2.ResetBindings(False)
				Me.BindingSource2.Filter = String.Format("ObjectId = '{0}'", sContactId)
				Dim drSegment As DataRow
				For Each row As DataRowView In Me.BindingSource2
					' Each membership row's segment is looked up in RRdata.dtSegments, and only
					' segments whose SectorId equals the prime sector id become children.
					drSegment = RRdata.dtSegments.Rows.Find(row("SegmentId").ToString)
					If drSegment IsNot Nothing Then
						If drSegment("SectorId").ToString.Equals(sectorId) Then
							Dim tn As New TreeNode
							tn.Text = drSegment("Segment").ToString
							tn.Tag = row(0)
							tn.Name = "SgmtInstances"
							childSector.Nodes.Add(tn)
						End If
					End If
				Next

				childSector.Text = BindingSource1.Current("Sector").ToString
				' Tag carries the sector id, which MenuItem16_Click reads. The "SectorInstances"
				' name makes the node eligible for both prime-sector handlers.
				childSector.Tag = sectorId
				parentSector.Nodes.Add(childSector)

				SetSectorInstance = sectorId
			End If
		Else
			SetSectorInstance = ""
		End If

	End Function
	''' <summary>
	''' Finds a sector by exact name in RRdata.dtSectors. Single quotes are doubled for the filter
	''' expression, so "O'Neil" becomes "O''Neil". Returns the first match's first column, or an
	''' empty string when nothing matches.
	''' </summary>
	Private Function GetSectorId(ByVal sector As String) As String

		Dim drSector As DataRow() = RRdata.dtSectors.Select(String.Format("Sector = '{0}'", Replace(sector, "'", "''")))
		If drSector.Length = 0 Then
			GetSectorId = ""
		Else
			GetSectorId = drSector(0)(0).ToString
		End If
	End Function
	''' <summary>
	''' Adds an "Other Sectors" header with one child per distinct sector instance of this contact,
	''' skipping deleted rows and the prime sector. Each child gets its segments as children, and
	''' the header is dropped again if it ends up empty.
	''' </summary>
	Private Sub SectorsInTree(ByVal Id As String, ByRef TreeView1 As TreeView, ByVal primeSectorId As String)

		'primeSectorId passed in as "prime Sector" so its not shown
		Dim dt As DataTable = ds.Tables("SectorInstances")
		' When the table has no rows at all, not even the header is added.
		If dt.Rows.Count = 0 Then Exit Sub

		Dim dataTableSegments As DataTable = RSObjectModel.Application.CustomTables.Tables.Item("Segments")
		Me.BindingSource2.ResetBindings(False)
		Me.BindingSource2.Filter = String.Format("ObjectId = '{0}'", Id)

		'other Sectors Node
		Dim otherSectorsNode As TreeNode
		otherSectorsNode = New TreeNode("Other Sectors")
		otherSectorsNode.Name = "SectorHeader"
		otherSectorsNode.Tag = Nothing
		TreeView1.Nodes.Add(otherSectorsNode)

		Try
			'store these so we can check if there are dupes
			Dim sectorInstList As New List(Of String)

			Dim secNode As TreeNode
			Dim gtNode As TreeNode
			For Each dRow As DataRow In dt.Rows
				If dRow.RowState = DataRowState.Deleted Then Continue For
				If dRow("ObjectId").ToString.Equals(sContactId) Then
					If Not dRow("SectorId").ToString.Equals(primeSectorId) Then
						Dim drSector As DataRow = RRdata.dtSectors.Rows.Find(dRow("SectorId").ToString)
						If drSector IsNot Nothing Then
							'duplicate sector instance
							If sectorInstList.Contains(dRow("SectorId").ToString) Then Continue For

							' sectorInstList is checked before the node is created, so a sector
							' with several instance rows is shown only once.
							secNode = New TreeNode(drSector("Sector").ToString)
							secNode.Tag = dRow("SectorId").ToString
							secNode.Name = "SectorInstances"
							otherSectorsNode.Nodes.Add(secNode)
							sectorInstList.Add(dRow("SectorId").ToString)

							' now add the segments for this sector instance
							' are there any instances of this segment for this sector?
							If BindingSource2.Count = 0 Then Continue For

							' For each sector, the whole filtered membership list is scanned
							' again, and segments are matched by their SectorId column.
							For Each row As DataRowView In Me.BindingSource2
								Dim drSegment As DataRow = dataTableSegments.Rows.Find(row("SegmentId").ToString)
								If drSegment Is Nothing Then Continue For
								'get parent sector name
								If drSegment("SectorId").ToString.Equals(dRow("SectorId").ToString) Then
									gtNode = New TreeNode()
									gtNode.Text = drSegment("Segment").ToString
									gtNode.Tag = row(0)
									gtNode.Name = "SgmtInstances"
									secNode.Nodes.Add(gtNode)
								End If
							Next row
						End If
					End If
				End If
			Next dRow
			' Removing the empty header keeps the tree free of a childless "Other Sectors" node.
			If otherSectorsNode.Nodes.Count = 0 Then
				TreeView1.Nodes.Remove(otherSectorsNode)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
			Exit Sub
		End Try

	End Sub
	''' <summary>
	''' Makes the selected sector instance the prime sector. It writes the sector's name into the
	''' current row and redraws the tree. The former prime sector already has an instance row, so it
	''' then appears under "Other Sectors".
	''' </summary>
	Private Sub MenuItem16_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem16.Click

		' set selected sector instance to prime sector
		If Me.TreeView1.SelectedNode IsNot Nothing Then
			If Me.TreeView1.SelectedNode.Tag IsNot Nothing Then
				' Nodes whose Tag is an empty string, such as the "Sectors" header, exit here.
				If Me.TreeView1.SelectedNode.Tag = "" Then Exit Sub

				If Me.TreeView1.SelectedNode.Name.ToString.Equals("SectorInstances") Then

					'sector instance row
					Dim drSectorInstance As DataRow = ds.Tables("SectorInstances").Select(String.Format("SectorId='{0}' AND ObjectId='{1}'", Me.TreeView1.SelectedNode.Tag, sContactId)).FirstOrDefault() 'sector Id passed in as tag
					If drSectorInstance IsNot Nothing Then
						Dim drSector As DataRow = RRdata.dtSectors.Rows.Find(drSectorInstance("SectorId").ToString)
						If drSector IsNot Nothing Then
							Me.BindingSource1.Current("Sector") = drSector("Sector").ToString
							ShowTreePanel(sContactId)
						End If
					End If
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Only nodes named "attachments" (compared in lower case), which are the language entries,
	''' react to selection. The LanguageLevel dialog receives the node's text and Tag. On OK, the
	''' chosen fluency goes into the attachment row's Text and the tree is redrawn with the new
	''' suffix. The dialog is disposed whether or not OK was chosen.
	''' </summary>
	Private Sub TreeView1_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

		Select Case e.Node.Name.ToLower
			Case "attachments"
				Dim fluency As String = String.Empty
				Dim x As String = e.Node.Tag
				Dim language_form As New LanguageLevel(e.Node.Text.ToString, e.Node.Tag)

				If language_form.ShowDialog = Windows.Forms.DialogResult.OK Then
					fluency = language_form.SelectedFluency
					Dim drow As DataRow = Datasource.AttachmentsTable.Rows.Find(e.Node.Tag)
					drow("Text") = fluency
					drow.EndEdit()

					ShowTreePanel(sContactId)
				End If
				language_form.Dispose()

		End Select

	End Sub
	''' <summary>
	''' Unlike MenuItem16_Click, this copies the node's Text straight into the Sector column and
	''' commits it with EndEdit before redrawing. No lookup in the sectors table is made.
	''' </summary>
	Private Sub TreeView1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TreeView1.DoubleClick
		'this code would SET the Prime Sector to any sector instance
		If Me.TreeView1.SelectedNode IsNot Nothing Then
			If Me.TreeView1.SelectedNode.Name.Equals("SectorInstances") Then
				Me.BindingSource1.Current("Sector") = Me.TreeView1.SelectedNode.Text
				Me.BindingSource1.EndEdit()
				ShowTreePanel(sContactId)
			End If
		End If
	End Sub

	''' <summary>
	''' The sector argument is ignored, and the call behaves exactly like the single-argument
	''' version.
	''' </summary>
	Private Sub ShowTreePanel(ByVal Id As String, ByVal sector As String)
		ShowTreePanel(Id)
	End Sub

	''' <summary>
	''' Not attached through Handles. The sender is late-bound, and its index and tag give the menu
	''' caption and the segment id. An unknown segment id exits at once.
	''' </summary>
	Private Sub Segments_Click(sender As System.Object, e As System.EventArgs)

		Try
			Dim msg As String = Me.ContextMenu1.MenuItems.Item(sender.index).Text
			Dim segmentId As String = sender.tag
			'check the menu caption and segment id and create the segment
			If CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Segments").Rows.Find(segmentId) Is Nothing Then Exit Sub
			' In this filter string, placeholder {1} is the current row's first column and {0} is
			' the segment id. A count of zero means the contact does not have this segment yet.
			Me.BindingSource2.Filter = String.Format("ObjectId = '{1}' AND SegmentId = '{0}'", segmentId, Me.BindingSource1.Current(0))
			If Me.BindingSource2.Count = 0 Then
				' The menu caption is cut by StringLimit to segmentLength before it is stored in
				' the Segment column.
				Me.BindingSource1.Current("Segment") = Me.StringLimit(msg, segmentLength)
				Dim drowview As DataRowView
				' The new membership row gets a fresh key, the contact and the segment id.
				' ShowTreePanel then re-filters BindingSource2, so the narrow filter set above
				' does not carry over.
				drowview = Me.BindingSource2.AddNew
				drowview(0) = RSObjectModel.Application.Factory.GetStringKey
				drowview(1) = sContactId
				drowview(2) = segmentId
				drowview.EndEdit()

				ShowTreePanel(sContactId)
				TreeView1.BackColor = System.Drawing.SystemColors.Window
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try

	End Sub

End Class
