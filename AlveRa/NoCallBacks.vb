''' <summary>
''' Shows every company that has no future call-back diary entry. Load first gathers all distinct,
''' non-blank company names into companyList. It then fetches the companies of contacts whose diary
''' items of type 3 or 4 are dated after today. Each of those companies is removed from the list,
''' and what remains is bound to the grid. If no such future items exist at all, a message is shown
''' and the form closes.
''' </summary>
Public Class NoCallBacks
    Dim companyList As New List(Of CompanyItem)

    Private Sub NoCallBacks_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

        Try
            ' Set the cursor to an hourglass.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim dtCompanies As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery("Select Distinct CompanyName From Companies order by CompanyName")
            ' No result or no companies leaves the grid empty, and the Finally block still resets
            ' the cursor.
            If dtCompanies Is Nothing Then Exit Sub
            If dtCompanies.Rows.Count = 0 Then
                Exit Sub
            End If
            For Each row As DataRow In dtCompanies.Rows
                ' Names are trimmed here and below, so the two queries compare on the same trimmed
                ' text.
                If Not String.IsNullOrEmpty(row(0).ToString.Trim) Then
                    Dim aCompanyItem As New CompanyItem
                    aCompanyItem.CompanyName = row(0).ToString.Trim
                    companyList.Add(aCompanyItem)
                End If
            Next
            dtCompanies.Dispose()
            Dim sqlquery As String = "SELECT DISTINCT Contacts.Company FROM Contacts INNER JOIN DiaryTable ON Contacts.ContactId = DiaryTable.ContactId  Where (DiaryTable.Type=3 OR DiaryTable.Type=4) AND ItemDate> '{0}'"
            ' The cutoff is today's date with no time part, written as yyyy-MM-dd.
            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlquery, Date.Today.ToString("yyyy-MM-dd")))
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count = 0 Then
                MessageBox.Show("There are no future call backs for any company")
                Close()
                Exit Sub
            End If
            For Each row As DataRow In dt.Rows
                Dim companyName As String = row(0).ToString.Trim
                If Not String.IsNullOrEmpty(row(0).ToString.Trim) Then
                    ' Find uses exact, case-sensitive equality and removes only the first matching
                    ' item.
                    Dim match As Object = companyList.Find(Function(p) p.CompanyName = companyName)
                    If match IsNot Nothing Then
                        companyList.Remove(match)
                    End If
                End If
            Next
            dt.Dispose()
            ' Binding the list makes the grid show one column, CompanyName.
            DataGridView1.DataSource = companyList
            DataGridView1.Show()
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' The full exception text, stack trace included, is shown to the user.
            MessageBox.Show(ex.ToString)
        Finally
            ' Set the cursor back to default.
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
End Class
Public Class CompanyItem
    Property CompanyName As String
End Class
