''' <summary>
''' Logs against a contact. With newLog, OK saves a new log (subject and text) for the contact Id;
''' otherwise Id is an existing log item, whose subject is shown and may be changed.
''' </summary>
Public Class LogItem2
    ''' <summary>
    ''' With a new log this is the contact's id, handed to LogHandler; otherwise it is the LogItemId
    ''' of the LogItems row whose subject is edited.
    ''' </summary>
    Private ReadOnly itemId As String
    Private ReadOnly isNew As Boolean

    Public Sub New(ByVal Id As String, ByVal newLog As Boolean, ByVal name As String)
        InitializeComponent()
        itemId = Id
        isNew = newLog
        Text = "Log - " & name
        ' Only a new log takes text; an existing entry lets only its subject change.
        TextBox2.Enabled = newLog
    End Sub

    Private Sub LogItem2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A new log has no stored subject to read.
        If isNew Then Exit Sub
        Try
            TextBox1.Text = RRdata.DataServer.GetItem("LogItems", itemId, "Subject")
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            ' When the subject could not be read, OK stays off.
            Button1.Enabled = False
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the subject of the log")
            Exit Sub
        End If
        Try
            If isNew Then
                Dim log As New LogHandler(itemId) With {.Subject = TextBox1.Text.Trim, .LogItemText = TextBox2.Text, .ItemDate = Date.Now}
                log.Save()
            Else
                Dim data As New DataSet
                ' Doubling quotes keeps the id inside the filter's string literal, e.g. O'Neil
                ' becomes 'O''Neil'.
                data.Tables.Add(RRdata.DataServer.SelectFromTable("LogItems", String.Format("LogItemId = '{0}'", itemId.Replace("'", "''"))))
                If data.Tables(0).Rows.Count > 0 Then data.Tables(0).Rows(0)("Subject") = TextBox1.Text.Trim
                ' Only changed rows go to the server; if no row matched or nothing changed, result
                ' is "ok" without a save call and the dialog still closes with OK.
                Dim result As String = If(data.HasChanges, RRdata.DataSave.SaveData(data.GetChanges), "ok")
                If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
                    MessageBox.Show("The log was not saved: " & result)
                    Exit Sub
                End If
            End If
            DialogResult = DialogResult.OK
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        End Try
    End Sub
End Class
