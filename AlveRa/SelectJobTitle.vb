''' <summary>
''' Picks job titles from the JobTitles table; the box above the list narrows it. SelectedTitles
''' holds JobTitleId to JobTitle for each title picked.
''' </summary>
Public Class SelectJobTitle
    Private ReadOnly titles As New Dictionary(Of String, String)
    Private view As DataView

    Public ReadOnly Property SelectedTitles As Dictionary(Of String, String)
        Get
            Return titles
        End Get
    End Property

    Public Sub SingleSelect()
        ListBox1.SelectionMode = SelectionMode.One
    End Sub

    ''' <summary>
    ''' Row filter for titles containing the text; quotes are doubled and the wildcard characters
    ''' bracketed, so "C++ [Dev]" is matched literally. Empty text gives no filter.
    ''' </summary>
    Friend Shared Function TitleFilter(text As String) As String
        If String.IsNullOrWhiteSpace(text) Then Return ""
        Dim escaped As String = String.Concat(text.Trim.Select(Function(c) If("*%[]".Contains(c), "[" & c & "]", If(c = "'"c, "''", c.ToString))))
        Return String.Format("JobTitle LIKE '*{0}*'", escaped)
    End Function

    Private Sub SelectJobTitle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        view = New DataView(RRdata.dtPosition) With {.Sort = "JobTitle ASC", .RowStateFilter = DataViewRowState.CurrentRows}
        ListBox1.DisplayMember = "JobTitle"
        ListBox1.DataSource = view
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        view.RowFilter = TitleFilter(TextBox1.Text)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItems.Count = 0 Then Exit Sub
        titles.Clear()
        For Each title As DataRowView In ListBox1.SelectedItems
            titles(title(0).ToString) = title("JobTitle").ToString
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
