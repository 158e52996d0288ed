' Builds a text-only summary table of candidates when the form loads. It joins each live candidate
' row with its contact row and turns the candidate's yes/no flags into localized text, plus a
' derived Decision and Status. The table is bound through BindingSource1. Four toolbar buttons
' bind the grid on first use and show different column subsets over the same data, and another
' copies the grid with headers to the clipboard. The company view writes "dup" into the Id of
' repeated Employer/Location rows and hides them, so it changes the table in place. Load must have
' run before any view button, because they all rely on dtCopy and BindingSource1.
Option Explicit On
Imports System.Globalization

Public Class ShortSummary

    ''' <summary>
    ''' Business component of the active document: it supplies the data set and the FindContact
    ''' lookups used while loading.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Summary table: created by CreateSummaryTable, filled in Load, bound to BindingSource1, and
    ''' edited in place by the company view.
    ''' </summary>
    Private dtCopy As DataTable

    Private Sub ShortSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This cast and the data set fetch sit outside the Try, so a failure here is not reported
        ' by the message box below.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet

        ' The table and its columns must exist before the loop below adds rows.
        Call CreateSummaryTable()

        Try
            Dim myInfo As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Dim CandidateStatus As String = "in process"
            Dim CheckYes As String = "Yes"
            Dim CheckNo As String = "No"
            Dim HoldStatus As String = "On-Hold"
            ' Only German changes the labels; any other language keeps the English defaults.
            ' HoldStatus and the Decision texts are never localized.
            Dim twoLetterCode As String = myInfo.TwoLetterISOLanguageName.ToLower
            Select Case twoLetterCode
                Case "de"
                    CandidateStatus = "in Bearbeitung"
                    CheckYes = "ja"
                    CheckNo = "nein"
            End Select

            Dim drC As DataRow
            Dim drNew As DataRow
            For Each drC In dsData.Tables("CandidatesList2").Rows
                ' Deleted rows are skipped because reading their current values throws.
                If drC.RowState = DataRowState.Deleted Then Continue For

                ' A candidate whose contact isn't found is left out of the summary.
                Dim drCon As DataRow = Datasource.FindContact(CStr(drC.Item("ContactId")))
                If drCon Is Nothing Then
                    Continue For
                End If

                drNew = dtCopy.NewRow()
                ' Each row gets a fresh key; the company view relies on distinct Ids to tell the
                ' row it is checking apart from its duplicates.
                drNew("Id") = RSObjectModel.Application.Factory.GetStringKey

                drNew("Employer") = drCon("Company").ToString
                ' Both location columns take the contact's Location, so they always hold the same
                ' text.
                drNew("Candidate Location") = drCon("Location").ToString
                drNew("Notes") = drC("Notes").ToString

                drNew("FirstName") = drCon("FirstName").ToString
                drNew("LastName") = drCon("LastName").ToString
                drNew("JobTitle") = drCon("JobTitle").ToString
                drNew("Location") = drCon("Location").ToString
                drNew("ContactSource") = drCon("ContactSource").ToString
                drNew("HomeTel") = drCon("HomeTel").ToString
                drNew("MobileTel") = drCon("MobileTel").ToString
                drNew("Email") = drCon("Email").ToString
                ' Status starts as the in-process text. The flag checks below overwrite Decision
                ' and Status in order, so the last true flag wins. For example, Interested and
                ' Rejected both true end with Decision "Rejected" and Status CheckNo.
                drNew("Status") = CandidateStatus
                ' A DBNull flag makes CBool throw. The Catch then shows the error, the loop stops,
                ' and BindingSource1 is never given the table.
                If CBool(drC("Interested")) Then
                    drNew("Interested") = CheckYes
                    drNew("Decision") = "Interested"
                    drNew("Status") = CandidateStatus
                Else
                    drNew("Interested") = CheckNo
                End If
                If CBool(drC("NotInterested")) Then
                    drNew("Not Interested") = CheckYes
                    drNew("Decision") = "Not Interested"
                    drNew("Status") = CheckNo
                Else
                    drNew("Not Interested") = CheckNo
                End If
                If CBool(drC("OnHold")) Then
                    drNew("On Hold") = CheckYes
                    drNew("Decision") = HoldStatus
                    drNew("Status") = HoldStatus
                Else
                    drNew("On Hold") = CheckNo
                End If
                If CBool(drC("Rejected")) Then
                    drNew("Rejected") = CheckYes
                    drNew("Decision") = "Rejected"
                    drNew("Status") = CheckNo
                Else
                    drNew("Rejected") = CheckNo
                End If
                If CBool(drC("RejectedOffer")) Then
                    drNew("Rejected Offer") = CheckYes
                    drNew("Decision") = "Rejected Offer"
                    drNew("Status") = CheckNo
                Else
                    drNew("Rejected Offer") = CheckNo
                End If
                If CBool(drC("Offered")) Then
                    drNew("Offered") = CheckYes
                Else
                    drNew("Offered") = CheckNo
                End If
                If CBool(drC("Accepted")) Then
                    drNew("Accepted") = CheckYes
                Else
                    drNew("Accepted") = CheckNo
                End If
                If CBool(drC("Withdrawn")) Then
                    drNew("Withdrawn") = CheckYes
                Else
                    drNew("Withdrawn") = CheckNo
                End If
                ' Withdrawn takes precedence over Accepted, and Accepted over Offered. With none
                ' of these set, Decision keeps the value from the earlier flags, or stays unset.
                If CBool(drC("Withdrawn")) Then
                    drNew("Decision") = "Rejected"
                    drNew("Status") = CheckNo
                ElseIf CBool(drC("Accepted")) Then
                    drNew("Decision") = "Accepted"
                ElseIf CBool(drC("Offered")) Then
                    drNew("Decision") = "Offered"
                End If
                ' This runs last, so any offered or accepted row ends with Status CheckYes. For
                ' example, Withdrawn plus Offered gives Decision "Rejected" but Status "Yes".
                If CBool(drC("Offered") Or drC("Accepted")) Then
                    drNew("Status") = CheckYes
                End If
                drNew.EndEdit()

                dtCopy.Rows.Add(drNew)

            Next
            ' The table is bound only after all rows are added; the grid itself is attached later
            ' by the view buttons.
            BindingSource1.DataSource = dtCopy
            BindingSource1.DataMember = ""
        Catch ex As Exception
            ' Rows added before an error stay in dtCopy but are not bound.
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Including headers gives the pasted data column names.
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Clipboard.Clear()
        DataGridView1.SelectAll()
        Dim content As DataObject = DataGridView1.GetClipboardContent
        ' Nothing is returned when no cells are selected, for example before any view has bound
        ' the grid. The clipboard then stays cleared and no message appears.
        If content Is Nothing Then Return
        Clipboard.SetDataObject(content)

        MessageBox.Show("Please Paste data into Excel")

    End Sub

    ''' <summary>
    ''' Every column is String, so the flags hold text. The names here must match those used in Load
    ''' and the view buttons, since a mismatch throws at run time.
    ''' </summary>
    Private Sub CreateSummaryTable()

        dtCopy = New DataTable()

        Dim Col As DataColumn = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "LastName"
        dtCopy.Columns.Add(Col)

        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "FirstName"
        dtCopy.Columns.Add(Col)

        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "JobTitle"
        dtCopy.Columns.Add(Col)


        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Employer"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Location"
        dtCopy.Columns.Add(Col)

        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Candidate Location"
        dtCopy.Columns.Add(Col)

        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "ContactSource"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "HomeTel"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "MobileTel"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Email"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Notes"
        dtCopy.Columns.Add(Col)

        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "On Hold"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Interested"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Offered"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Accepted"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Not Interested"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Withdrawn"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Rejected"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Rejected Offer"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Decision"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Status"
        dtCopy.Columns.Add(Col)
        Col = New DataColumn()
        Col.DataType = System.Type.GetType("System.String")
        Col.ColumnName = "Id"
        dtCopy.Columns.Add(Col)
    End Sub

    ''' <summary>
    ''' Short view: after all the hiding below, only Employer, Candidate Location, Notes, Decision
    ''' and Status stay visible.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        'short Summary
        If DataGridView1.DataSource Is Nothing Then
            ' The grid is bound on the first view button press; the column lookups below expect
            ' grid columns named after the dtCopy columns.
            DataGridView1.DataSource = BindingSource1
        End If

        Dim dc As DataGridViewColumn
        For Each dc In DataGridView1.Columns
            ' Showing every column first makes each view independent of the one shown before it.
            dc.Visible = True

        Next

        With Me.DataGridView1
            .Columns("LastName").Visible = False
            .Columns("FirstName").Visible = False
            .Columns("JobTitle").Visible = False
            .Columns("Location").Visible = False
            .Columns("ContactSource").Visible = False
            .Columns("HomeTel").Visible = False
            .Columns("MobileTel").Visible = False
            .Columns("Email").Visible = False

            .Columns("On Hold").Visible = False
            .Columns("Interested").Visible = False
            .Columns("Offered").Visible = False
            .Columns("Accepted").Visible = False
            .Columns("Not Interested").Visible = False
            .Columns("Withdrawn").Visible = False
            .Columns("Rejected").Visible = False
            .Columns("Rejected Offer").Visible = False
            .Columns("Id").Visible = False
        End With

        ' Shows the rows again that the company view hid.
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Visible = True
        Next

    End Sub

    ''' <summary>
    ''' Full view: hides only Candidate Location, the flag columns and Id.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        'full summary
        If DataGridView1.DataSource Is Nothing Then
            DataGridView1.DataSource = BindingSource1
        End If

        Dim dc As DataGridViewColumn
        For Each dc In DataGridView1.Columns
            dc.Visible = True

        Next

        With Me.DataGridView1
            .Columns("Candidate Location").Visible = False

            .Columns("On Hold").Visible = False
            .Columns("Interested").Visible = False
            .Columns("Offered").Visible = False
            .Columns("Accepted").Visible = False
            .Columns("Not Interested").Visible = False
            .Columns("Withdrawn").Visible = False
            .Columns("Rejected").Visible = False
            .Columns("Rejected Offer").Visible = False
            .Columns("Id").Visible = False
        End With

        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Visible = True
        Next

    End Sub

    ''' <summary>
    ''' Status report: hides the contact details and Notes, leaving the flag columns plus Decision
    ''' and Status.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        'status Report

        If DataGridView1.DataSource Is Nothing Then
            DataGridView1.DataSource = BindingSource1
        End If


        Dim dc As DataGridViewColumn
        For Each dc In DataGridView1.Columns
            dc.Visible = True

        Next

        With Me.DataGridView1
            .Columns("JobTitle").Visible = False
            .Columns("LastName").Visible = False
            .Columns("FirstName").Visible = False
            .Columns("Employer").Visible = False
            .Columns("Location").Visible = False

            .Columns("Candidate Location").Visible = False
            .Columns("ContactSource").Visible = False
            .Columns("HomeTel").Visible = False
            .Columns("MobileTel").Visible = False
            .Columns("Email").Visible = False
            .Columns("Notes").Visible = False

            .Columns("Id").Visible = False
        End With


        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Visible = True
        Next

    End Sub

    ''' <summary>
    ''' Company view: one visible row per Employer/Location pair. The "Company" header set here is
    ''' not reset by the other views.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        'company Summary

        If DataGridView1.DataSource Is Nothing Then
            DataGridView1.DataSource = BindingSource1
        End If


        Dim dc As DataGridViewColumn
        For Each dc In DataGridView1.Columns
            dc.Visible = False

        Next

        With Me.DataGridView1
            .Columns("Employer").Visible = True
            .Columns("Employer").HeaderText = "Company"
            .Columns("Location").Visible = True

            Dim drNew As DataRow
            For Each drV As DataRowView In BindingSource1
                ' Rows already marked are skipped, so a duplicate never marks other rows.
                If drV.Item("Id") = "dup" Then Continue For
                ' Single quotes are doubled so names containing apostrophes keep the filter
                ' expression valid. The filter searches all of dtCopy, including rows already
                ' marked.
                Dim drarr() As DataRow = dtCopy.Select(String.Format("Employer = '{0}' AND Location = '{1}'", drV.Item("Employer").ToString.Replace("'", "''"), drV.Item("Location").ToString.Replace("'", "''")))
                ' Example: rows A, B and C share an employer and location. Visiting A marks B and
                ' C as "dup"; B and C are then skipped, so only A stays visible. No shown code
                ' restores the replaced Id values, so the original keys are lost.
                If drarr.Length > 1 Then
                    For Each drNew In drarr
                        If drNew.Item("Id") = drV.Item("Id") Or drNew.Item("Id") = "dup" Then
                            'do not mark as duplicate
                        Else
                            drNew.Item("Id") = "dup"
                            drNew.EndEdit()
                        End If
                    Next
                End If
            Next
            BindingSource1.EndEdit()
            For Each drD As DataGridViewRow In DataGridView1.Rows
                ' Grid row indexes are used as BindingSource indexes, so this needs both to list
                ' the rows in the same order.
                If BindingSource1(drD.Index)("Id") = "dup" Then
                    ' The grid won't hide the row at the current position, so the position first
                    ' moves to the first unmarked item. One always exists, because the first row
                    ' visited is never marked.
                    If drD.Index = BindingSource1.Position Then
                        For i As Integer = 0 To BindingSource1.Count - 1
                            If BindingSource1(i)("Id") <> "dup" Then
                                BindingSource1.Position = i
                                Exit For
                            End If
                        Next
                    End If
                    drD.Visible = False
                End If

            Next

        End With

    End Sub
End Class
