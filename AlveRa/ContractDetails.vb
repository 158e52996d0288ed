''' <summary>
''' Edits the margin per day, days per week and duration of one vacancy row, chosen by job number,
''' from the active document's data set. The constructor stores the id and takes the data set, which
''' Load then binds to three text boxes through BindingSource1. Button1 checks the three values and
''' shows their product. Button2 commits the pending edits and Button3 discards them, and both then
''' dispose the binding source and close the form.
''' </summary>
Public Class ContractDetails
    Private vacancyId As String
    Private Datasource As BusinessComponent
    Private dsData As DataSet

    Public Sub New(Id As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        vacancyId = Id
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject

        dsData = Datasource.GetDataSet

    End Sub

    Private Sub ContractDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Vacancies"
        ' The position comes from Find, so the bound row is the vacancy whose JobNumber equals the
        ' id passed to the constructor.
        BindingSource1.Position = BindingSource1.Find("JobNumber", vacancyId)

        TextBox10.DataBindings.Add(New Binding("Text", Me.BindingSource1, "MarginPerDay"))
        TextBox1.DataBindings.Add(New Binding("Text", Me.BindingSource1, "DaysPerWeek"))
        TextBox2.DataBindings.Add(New Binding("Text", Me.BindingSource1, "DurationInWeeks"))

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each field must be neither DBNull nor zero, and checking stops at the first field that
        ' fails.
        If BindingSource1.Current("MarginPerDay") Is DBNull.Value Then
            MessageBox.Show("Please enter a value for the margin")
            Exit Sub
        Else
            If CDec(BindingSource1.Current("MarginPerDay")) = 0 Then
                MessageBox.Show("Please enter a value for the margin")
                Exit Sub
            End If
        End If

        If BindingSource1.Current("DaysPerWeek") Is DBNull.Value Then
            MessageBox.Show("Please enter a value for the days")
            Exit Sub
        Else
            If CDec(BindingSource1.Current("DaysPerWeek")) = 0 Then
                MessageBox.Show("Please enter a value for the days")
                Exit Sub
            End If
        End If

        If BindingSource1.Current("DurationInWeeks") Is DBNull.Value Then
            MessageBox.Show("Please enter a value for the duration")
            Exit Sub
        Else
            If CDec(BindingSource1.Current("DurationInWeeks")) = 0 Then
                MessageBox.Show("Please enter a value for the duration")
                Exit Sub
            End If
        End If

        Try
            ' For example, a margin of 100, 5 days and 10 weeks shows 5000. TextBox3 is not bound,
            ' so the result is never written to the row.
            TextBox3.Text = CDec(BindingSource1.Current("MarginPerDay")) * CDec(BindingSource1.Current("DaysPerWeek")) * CDec(BindingSource1.Current("DurationInWeeks"))

        Catch ex As Exception
            MessageBox.Show("There was an error calculating the predicted value")
        End Try


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' EndEdit pushes pending text box edits into the row before disposal.
        BindingSource1.EndEdit()

        BindingSource1.Dispose()
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' CancelEdit rolls back uncommitted changes to the current row.
        BindingSource1.CancelEdit()

        BindingSource1.Dispose()
        Me.Close()
    End Sub
End Class
