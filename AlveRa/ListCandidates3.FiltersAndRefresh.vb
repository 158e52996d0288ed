' Handles the candidate list form's toolbar actions: texting the selected candidates, filtering
' the bound shortlist by status flags, reloading it, and marking a CV as sent. The SMS handler
' walks the selected grid rows and cleans each mobile number through MobileTelConditioning and
' MobileTelCheck. It builds a comma-separated recipient string for the QuickText dialog, then logs
' the message and stamps LastUpdate for each contact. Four status filters call ReFreshData first,
' which saves and reloads the shortlist, while the Interested and NotInterested filters act on the
' rows already loaded.
Imports System.Text
Imports System.Net.Mail

Partial Public Class ListCandidates3
    Inherits System.Windows.Forms.Form

    Public Delegate Sub CandidatePlacedEventHandler(Id As String)

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Dim selectedIds As New List(Of String)

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim j As Integer = 0
        Dim sb As New StringBuilder
        Dim s As String

        Try

            For Each dr As DataGridViewRow In DataGridView1.SelectedRows
                ' Each grid row's Index is used to read BindingSource1, so this relies on the grid
                ' being bound to BindingSource1 in the same order.
                If Not String.IsNullOrEmpty(BindingSource1(dr.Index)("MobileTel").ToString.Trim) Then
                    s = MobileTelConditioning(BindingSource1(dr.Index)("MobileTel").ToString)
                    If s IsNot Nothing Then
                        sb.Append(s)
                        ' When RRdata.SMS is set, each entry becomes number|display name|first
                        ' name, with apostrophes in the display name turned into underscores.
                        If RRdata.SMS IsNot Nothing Then
                            sb.Append("|" + BindingSource1(dr.Index)("DisplayName").ToString.Replace("'", "_"))
                            sb.Append("|" + BindingSource1(dr.Index)("FirstName").ToString)
                        End If
                        sb.Append(",")
                        ' Column 0 is used as the contact id for the log and the update below;
                        ' rows whose number is rejected are not added.
                        selectedIds.Add(CStr(BindingSource1(dr.Index)(0)))
                        j = j + 1
                    End If
                End If
            Next

            If j = 0 Then Exit Sub

            ' Removes the trailing comma; j is at least 1 here, so the builder is never empty.
            sb.Length = sb.Length - 1

            Dim qt As New QuickText(sb.ToString)
            If qt.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                qt.Dispose()
                Exit Sub
            End If

            Dim msg As String = qt.GetText()
            qt.Dispose()

            If selectedIds.Count = 0 Then Exit Sub

            For Each i In selectedIds
                ' One log entry and one LastUpdate stamp per recipient; the id's quotes are
                ' doubled before it goes into the SQL text.
                Datasource.CreateLog(0, i, "Text Message Sent: " + msg, msg, 4, Date.Now, "")
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set LastUpdate = '{0}' Where ContactId ='{1}'", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture), i.Replace("'", "''")))
            Next
        Catch ex As Net.Sockets.SocketException
            ' A socket failure is taken to mean the data service is unreachable and shows a fixed
            ' message instead of the exception.
            MessageBox.Show(My.Resources.NoDataService)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function MobileTelConditioning(rawNumber As String) As String
        Dim input As String = rawNumber.Trim

        ' Only digits survive, so "07123 456789" becomes "07123456789", and the "0" branch below
        ' turns it into "447123456789".
        rawNumber = New String(input.Where(Function(c) Char.IsDigit(c)).ToArray())

        If String.IsNullOrEmpty(rawNumber) Then
            Return Nothing
        ElseIf Not IsNumeric(rawNumber) Then
            Return Nothing
        ElseIf rawNumber.StartsWith("00") Then
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            Return MobileTelCheck("44" + rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            Return MobileTelCheck("44" + rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If
    End Function

    Private Function MobileTelCheck(number As String) As String
        ' The length rule applies only when a service row has ServiceType 23; then anything under
        ' 12 digits returns Nothing and that candidate is skipped.
        If RRdata.dtServices.Select.Where(Function(p) p.Item("ServiceType") = 23).Count > 0 Then
            If number.Length < 12 Then
                Return Nothing
            Else
                Return number
            End If
        Else
            Return number
        End If
    End Function

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        ' Filters the rows already in memory, without reloading first.
        BindingSource1.Filter = "Interested = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        BindingSource1.Filter = "NotInterested = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub ReFreshData()
        ' Saves pending edits before GetData replaces the shortlist, then rebinds and resets the
        ' sort to registration date; callers set their filter afterwards.
        Datasource.SaveTable("CandidatesList2")
        ListControl.GetData(jobNumber)
        BindingSource1.DataSource = ListControl.Shortlist
        BindingSource1.Sort = "RegDate ASC"
        DataGridView1.DataSource = BindingSource1
    End Sub

    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        ReFreshData()

        BindingSource1.Filter = "Withdrawn = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub ToolStripMenuItem15_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem15.Click
        ReFreshData()

        BindingSource1.Filter = "Rejected = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub ToolStripMenuItem16_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem16.Click
        ReFreshData()

        BindingSource1.Filter = "RejectedOffer = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub ToolStripMenuItem17_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click
        ReFreshData()

        BindingSource1.Filter = "Offered = True"
        BindingSource1.EndEdit()
    End Sub

    Private Sub CancelFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelFilterToolStripMenuItem.Click
        ' Shows all loaded rows again without reloading.
        BindingSource1.RemoveFilter()
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' Uses the binding source's current row rather than the selection, so only one candidate
        ' is marked, timestamped at noon today.
        Dim row As DataRowView = CType(BindingSource1.Current, DataRowView)
        ListControl.CVSent(row("ShortListId").ToString, row("ContactId").ToString, Date.Today.AddHours(12))
        DataGridView1.Refresh()
    End Sub
End Class
