' ProfilesTab.CreateSummary: the compliance summary from the profile checklist.
Partial Public Class ProfilesTab

    ''' <summary>
    ''' Fills the summary template (a temporary copy) with the record's details, each checklist
    ''' item under its description (Yes, No or N/A) and the CRB, L99 and GTC certificates, saves it
    ''' as the file to e-mail and shows it.
    ''' </summary>
    Private Sub CreateSummary(file As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim items As Dictionary(Of String, String) = ComplianceTab.SummaryItems(Datasource.ContactsTable.Rows.Find(contactId))
            If dtProfileInstances IsNot Nothing Then
                For Each row As DataRow In dtProfileInstances.Rows
                    Dim answer As String = If(row("NotApplicable") Is DBNull.Value OrElse Not CBool(row("NotApplicable")),
                        If(row("HasItem") IsNot DBNull.Value AndAlso CBool(row("HasItem")), "Yes", "No"), "N/A")
                    items(row("Description").ToString) = answer
                Next
            End If
            ComplianceTab.AddCertificateItems(items, GetCRBNumber(), GetCRBIssueDate(), L99IssueDate(), GTCNumber())
            ComplianceTab.FillTemplate(winword, file, items)
            currentWordFile = file
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
