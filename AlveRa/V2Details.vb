''' <summary>
''' The Details tab of a vacancy: status, location, sector, salary and the vacancy text of the
''' vacancy's row in the active document's data set. A status picked here is raised as
''' StatusChanged; a web address clicked in the text is raised as ShowInBrowser.
''' </summary>
Public Class V2Details
    Public Event StatusChanged(ByVal status As String)
    Public Event ShowInBrowser(ByVal url As String)

    Private Datasource As BusinessComponent
    Private jobNumber As String

    Public Sub New(ByVal sJobNumber As String)
        InitializeComponent()
        jobNumber = sJobNumber
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
    End Sub

    Private Sub V2Details_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim statusView As DataView = RRdata.menuSource.VacancyStatus()
            For Each row As DataRowView In statusView
                ComboBox1.Items.Add(row("StatusValue").ToString.Trim)
            Next
            statusView.Dispose()

            BindingSource1.DataSource = Datasource.GetDataSet
            BindingSource1.DataMember = "Vacancies"
            BindingSource1.Position = BindingSource1.Find("JobNumber", jobNumber)
            ' Columns an older database lacks are left unbound.
            Dim columns As DataColumnCollection = Datasource.VacanciesTable.Columns
            If columns.Contains("JobStatus") Then ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "JobStatus"))
            If columns.Contains("Location") Then TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Location"))
            If columns.Contains("Sector") Then TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Sector"))
            If columns.Contains("Salary") Then TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "Salary"))
            If columns.Contains("VacancyDetails") Then RichTextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "VacancyDetails"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' The row takes the status before the event, so handlers read the new one.
    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        If ComboBox1.SelectedItem Is Nothing OrElse BindingSource1.Current Is Nothing Then Exit Sub
        Dim status As String = ComboBox1.SelectedItem.ToString
        CType(BindingSource1.Current, DataRowView)("JobStatus") = status
        BindingSource1.EndEdit()
        RaiseEvent StatusChanged(status)
    End Sub

    Private Sub RichTextBox1_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        RaiseEvent ShowInBrowser(e.LinkText)
    End Sub
End Class
