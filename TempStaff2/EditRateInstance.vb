''' <summary>
''' Loads one RateInstances row by the id given to the constructor, shows its start and expiry dates
''' as "dd MMM yyyy" text, and lets the two date pickers overwrite that text. On Button3 it writes
''' both dates back to the database and to the matching rate in the supplied Contract. The isDirty
''' flag is set only by the picker handlers, and it decides whether Button3 saves anything. Button4
''' and a failed lookup close the form without writing.
''' </summary>
Public Class EditRateInstance

    Dim rateInstanceId As String
    Dim isDirty As Boolean = False
    Public startDate As Date
    Public expiryDate As Date
    Dim booking As Contract

    Public Sub New(ByRef bc As Contract, Id As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        booking = bc
        rateInstanceId = Id
        Text = Text & " " & Id

    End Sub

    Private Sub EditRateInstance_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dtTable As DataTable
        Dim sql As String

        ' Single quotes in the id are doubled so the id cannot end the SQL string literal early.
        sql = String.Format("Select * From RateInstances Where RateInstanceId = '{0}'", Replace(rateInstanceId, "'", "''"))

        dtTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)
        ' A missing table and an empty one are handled alike: show a message and close before any
        ' column is read.
        If (dtTable Is Nothing) Then
            MessageBox.Show("Rate Instance not found")
            Me.Close()
            Exit Sub
        End If

        If dtTable.Rows.Count = 0 Then
            MessageBox.Show("Rate Instance not found")
            Me.Close()
            Exit Sub
        End If

        ' Only the first returned row is used, even if the id matches several.
        TextBox1.Text = CDate(dtTable.Rows(0).Item("StartDate")).ToString("dd MMM yyyy")
        TextBox2.Text = CDate(dtTable.Rows(0).Item("ExpiryDate")).ToString("dd MMM yyyy")


    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim sql As String

        ' Typing directly into the text boxes does not set isDirty, so such edits are discarded
        ' unless a picker also changed.
        If isDirty Then
            startDate = Date.Parse(TextBox1.Text)
            expiryDate = Date.Parse(TextBox2.Text)

            ' The text box string, not the parsed Date, goes into the SQL, so the database
            ' receives the "dd MMM yyyy" form.
            sql = String.Format("Update RateInstances Set StartDate = '{0}' Where RateInstanceId = '{1}'", Replace(TextBox1.Text, "'", "''"), Replace(rateInstanceId, "'", "''"))
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(sql)
            sql = String.Format("Update RateInstances Set ExpiryDate = '{0}' Where RateInstanceId = '{1}'", Replace(TextBox2.Text, "'", "''"), Replace(rateInstanceId, "'", "''"))
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(sql)

            ' Only the first rate whose id matches is updated in memory, and expiry is stored in
            ' its EndDate.
            For Each ri In booking.Rates
                If String.Equals(ri.RateInstanceId, rateInstanceId) Then
                    ri.StartDate = startDate
                    ri.EndDate = expiryDate
                    Exit For
                End If
            Next
        End If

        Me.Close()


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Me.Close()

    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

        TextBox1.Text = DateTimePicker1.Value.Date.ToString("dd MMM yyyy")
        isDirty = True

    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged

        TextBox2.Text = DateTimePicker2.Value.Date.ToString("dd MMM yyyy")
        isDirty = True

    End Sub
End Class
