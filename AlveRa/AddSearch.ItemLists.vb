' Fills the search form's lists. The grid table gets the search items that belong to the current
' search, and the third combo box gets distinct skill or segment names. Those names come from
' sector-specific menu data when a sector is selected, or from the full custom tables otherwise.
Partial Public Class AddSearch
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' For property-style types the chosen value is applied through SetPropertyValues, while
    ''' Compliance opens ComboBox3's list for the next choice; any other type does nothing.
    ''' </summary>
    Private Sub ComboBox2_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedValueChanged
        Select Case currentType
            Case "Properties", "JobRelated", "Clearances", "TempAvailability", "TempsUnknown"
                SetPropertyValues()
            Case "Compliance"
                ComboBox3.DroppedDown = True
        End Select
    End Sub


    Private Sub ListSearchItems()
        Dim dtRow As DataRow
        ' Clearing first keeps repeated calls from stacking duplicate rows.
        dtList.Clear()

        ' Column 3 stores the SearchItem2 object itself alongside its display text.
        For Each si As SearchItem2 In Controller.SearchItems
            If si.SearchId = searchObject.SearchId Then
                dtRow = dtList.NewRow
                dtRow(0) = si.Name
                dtRow(1) = si.SearchString
                dtRow(2) = True
                dtRow(3) = si
                dtRow("IncludeInSearch") = si.IncludeInSearch
                ' A KeySkill item with HitsCount 3 shows its search string followed by " Hits >=
                ' 3".
                If si.SearchField = "KeySkill" Then dtRow(1) += " Hits >= " & si.HitsCount
                dtList.Rows.Add(dtRow)
            End If
        Next
        ' This only ever ticks the box; a false value leaves it unchanged.
        If searchObject.IncludePlaced Then
            CheckBox2.Checked = True
        End If
    End Sub
    Private Sub PutInSkills(skillType As Integer)
        Try
            Dim dv As DataView

            ' With no sector, the whole Skills table is used and narrowed to the requested skill
            ' type.
            If Controller.SelectedSector <> "" Then
                dv = RRdata.menuSource.Skills(skillType, Controller.SelectedSector)
            Else
                dv = New DataView(RSObjectModel.Application.CustomTables.Tables("Skills"))
                dv.RowFilter = String.Format("SkillType = {0}", skillType)
            End If

            dv.Sort = "Skill ASC"

            ComboBox3.Items.Clear()

            For Each drv As DataRowView In dv
                ' The Contains check keeps one entry per name when the source repeats a skill.
                If Not ComboBox3.Items.Contains(drv.Item("Skill").ToString) Then
                    ComboBox3.Items.Add(drv.Item("Skill").ToString)
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
    Private Sub PutInSegments()
        Try
            Dim dv As DataView

            ' Segments use the same fallback as skills, but with no type filter.
            If Controller.SelectedSector <> "" Then
                dv = RRdata.menuSource.Segments(Controller.SelectedSector)
            Else
                dv = New DataView(RSObjectModel.Application.CustomTables.Tables("Segments"))
            End If

            dv.Sort = "Segment ASC"

            ComboBox3.Items.Clear()

            For Each drv As DataRowView In dv
                If Not ComboBox3.Items.Contains(drv.Item("Segment").ToString) Then
                    ComboBox3.Items.Add(drv.Item("Segment").ToString)
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
