Imports Microsoft.Office.Interop

' ComplianceTab.CreateSummary, and the template filling it shares with ProfilesTab.
Partial Public Class ComplianceTab

    ''' <summary>
    ''' Fills the summary template (a temporary copy) with the contact's details, the compliance
    ''' checks and the CRB, L99 and GTC certificates, saves it as the file to e-mail and shows it.
    ''' </summary>
    Private Sub CreateSummary(file As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim items As Dictionary(Of String, String) = SummaryItems(Datasource.ContactsTable.Rows.Find(Datasource.ActiveContact))
            If BindingSource1.Current IsNot Nothing Then AddRowItems(items, CType(BindingSource1.Current, DataRowView).Row)
            AddCertificateItems(items, GetCRBNumber(), GetCRBIssueDate(), L99IssueDate(), GTCNumber())
            FillTemplate(winword, file, items)
            currentWordFile = file
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The merge items of a summary: one per column of the contact row, named as the column.
    ''' </summary>
    Friend Shared Function SummaryItems(contact As DataRow) As Dictionary(Of String, String)
        Dim items As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If contact IsNot Nothing Then AddRowItems(items, contact)
        items("Today") = Date.Today.ToString("dd MMM yyyy")
        Return items
    End Function

    ' Yes/No for flags, dd MMM yyyy for dates, the text otherwise.
    Friend Shared Sub AddRowItems(items As Dictionary(Of String, String), row As DataRow)
        For Each col As DataColumn In row.Table.Columns
            Dim value As Object = row(col)
            If IsDBNull(value) Then
                items(col.ColumnName) = ""
            ElseIf TypeOf value Is Boolean Then
                items(col.ColumnName) = If(CBool(value), "Yes", "No")
            ElseIf TypeOf value Is Date Then
                items(col.ColumnName) = CDate(value).ToString("dd MMM yyyy")
            Else
                items(col.ColumnName) = value.ToString
            End If
        Next
    End Sub

    Friend Shared Sub AddCertificateItems(items As Dictionary(Of String, String), crbNumber As String, crbDate As Date, l99Date As Date, gtcNumber As String)
        items("CRBNumber") = If(crbNumber, "")
        items("CRBIssueDate") = If(crbDate = Date.MinValue, "", crbDate.ToString("dd MMM yyyy"))
        items("L99IssueDate") = If(l99Date = Date.MinValue, "", l99Date.ToString("dd MMM yyyy"))
        items("GTCNumber") = If(gtcNumber, "")
    End Sub

    ''' <summary>
    ''' Opens the template in Word, types each item over the merge field of its name («Name»), saves
    ''' the file and shows Word. Fields without an item stay as they are.
    ''' </summary>
    Friend Shared Sub FillTemplate(ByRef winword As Word.Application, file As String, items As Dictionary(Of String, String))
        If winword Is Nothing Then winword = New Word.Application
        Dim doc As Word.Document = winword.Documents.Open(file, , False)
        doc.Activate()
        For Each fld As Word.Field In doc.Fields.Cast(Of Word.Field).ToList()
            fld.Select()
            Dim sel As Word.Selection = winword.Selection
            If sel.Type = Word.WdSelectionType.wdSelectionNormal AndAlso sel.Text.Length >= 3 Then
                Dim key As String = sel.Text.Substring(1, sel.Text.Length - 2)
                If items.ContainsKey(key) Then sel.TypeText(If(items(key) = "", " ", items(key)))
            End If
        Next
        doc.Save()
        winword.Visible = True
    End Sub

End Class
