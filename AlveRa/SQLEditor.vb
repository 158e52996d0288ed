''' <summary>
''' Edits the SQL that the Direct Database Query runs. A script can be loaded from, or saved to,
''' the data service's Templates\SQLScripts folder (the one SQLIssuer's template menu reads);
''' Filename names the script in use.
''' </summary>
Public Class SQLEditor
    Private Const Folder As String = "SQLScripts"

    Public Property SQLString As String
        Get
            Return TextBox1.Text
        End Get
        Set(value As String)
            TextBox1.Text = value
        End Set
    End Property

    Public ReadOnly Property Filename As String
        Get
            Return ComboBox1.Text.Trim
        End Get
    End Property

    Private Sub SQLEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox1.Items.AddRange(If(RRdata.DataFiles.GetTemplatesList(Folder), New ArrayList).ToArray)
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        End Try
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        TextBox1.Text = RRdata.DataFiles.GetFileAsString("Templates\" & Folder & "\" & ComboBox1.SelectedItem.ToString)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Not SMSTexts.ValidName(Filename) Then
            MessageBox.Show("Please enter a script name without \ / : * ? "" < > |")
            Exit Sub
        End If
        If RRdata.DataFiles.SaveStringToFile(TextBox1.Text, "Templates\" & Folder & "\" & Filename) Then
            If Not ComboBox1.Items.Contains(Filename) Then ComboBox1.Items.Add(Filename)
        Else
            MessageBox.Show("The script could not be saved")
        End If
    End Sub
End Class
