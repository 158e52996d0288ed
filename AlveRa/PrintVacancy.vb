' Looks up the active document's row by its id, turns it into text lines with VacancyLines, and
' hands a PrintDocument to the print dialog, printing only on OK. PrintPage then draws from the
' shared lines list, moving nextLine forward, so the pages of one Print call share that position.
Imports System.Drawing.Printing
''' <summary>
''' Prints the open vacancy (the active document's) as its filled-in main fields, one per line,
''' after the print dialog.
''' </summary>
Public Class PrintVacancy
    Private Shared ReadOnly Fields() As String = {"VacancyId", "JobTitle", "Position", "Company", "DisplayName", "Location", "Salary", "Benefits", "StartDate", "JobStatus", "Username", "Description", "Comments"}
    Private ReadOnly lines As New List(Of String)
    Private nextLine As Integer

    Public Sub New()
        Dim vacancy As DataRow = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).VacanciesTable.Rows.Find(RSObjectModel.Application.ActiveDocument.Id)
        If vacancy Is Nothing Then Exit Sub
        lines.AddRange(VacancyLines(vacancy))
        Using document As New PrintDocument, dialog As New PrintDialog
            document.DocumentName = vacancy("JobTitle").ToString
            AddHandler document.PrintPage, AddressOf PrintPage
            dialog.Document = document
            If dialog.ShowDialog = DialogResult.OK Then document.Print()
        End Using
    End Sub

    ''' <summary>
    ''' "Field: value" for each of the main fields the vacancy has filled in.
    ''' </summary>
    Public Shared Function VacancyLines(ByVal vacancy As DataRow) As List(Of String)
        Dim result As New List(Of String)
        For Each field As String In Fields
            ' A field absent from the table or null is skipped, so a row without some of these
            ' columns prints fewer lines instead of throwing.
            If Not vacancy.Table.Columns.Contains(field) OrElse vacancy.IsNull(field) Then Continue For
            ' A value of only spaces trims to "" and is dropped on the next line.
            Dim value As String = If(TypeOf vacancy(field) Is Date, CDate(vacancy(field)).ToString("dd MMM yyyy"), vacancy(field).ToString.Trim)
            If value <> "" Then result.Add(field & ": " & value)
        Next
        Return result
    End Function

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Using font As New Font("Arial", 10)
            Dim y As Single = e.MarginBounds.Top
            While nextLine < lines.Count
                Dim height As Single = e.Graphics.MeasureString(lines(nextLine), font, e.MarginBounds.Width).Height
                ' The line still goes on a page where it is first (y at Top), so each page
                ' advances. Example: Top 100, Bottom 1000, y 980, height 30 gives 1010 > 1000 with
                ' y > 100, so the line moves to the next page.
                If y + height > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top Then Exit While
                e.Graphics.DrawString(lines(nextLine), font, Brushes.Black, New RectangleF(e.MarginBounds.Left, y, e.MarginBounds.Width, height))
                y += height
                nextLine += 1
            End While
        End Using
        ' True makes PrintPage run again, starting at the line where this page stopped.
        e.HasMorePages = nextLine < lines.Count
    End Sub
End Class
