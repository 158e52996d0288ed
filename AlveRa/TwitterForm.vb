' Lets the user pick a stored Twitter account and post the typed text as a status, and lets
' administrators add or delete accounts. The grid shows rows of the application's Services custom
' table through BindingSource1. Posting reads the selected row's serialized token, builds a
' Twitter client with the form's API key and secret, and sends the text. When a caller has first
' run ShowLogger, a checked box also writes a log entry for the stored log type and object id to
' the active document's data object. Deleting removes the row from the in-memory table and from
' the database.
Imports SilverTweet.TwitterConnection

Public Class TwitterForm
    ''' <summary>
    ''' App-level key and secret; every post pairs them with the selected account's own access
    ''' token.
    ''' </summary>
    Dim APIKey As String = "YOUR_TWITTER_API_KEY"
    Dim APISecret As String = "YOUR_TWITTER_API_SECRET"
    Dim Datasource As BusinessComponent
    Dim logType1 As Integer
    Dim objectId As String
    Public Sub New()
        InitializeComponent()
        ' The logging option stays hidden unless ShowLogger is called, so posts are not logged by
        ' default.
        CheckBox1.Visible = False
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub TwitterForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only administrators may add accounts (Button3) or delete them (Button4).
        If RSObjectModel.Application.Settings.IsAdministrator = False Then
            Button3.Enabled = False
            Button4.Enabled = False
        End If
        BindingSource1.DataSource = RSObjectModel.Application.CustomTables
        BindingSource1.DataMember = "Services"
        ' Only Services rows whose ServiceType is 17 reach the grid, so grid row indexes refer to
        ' positions in this filtered view.
        BindingSource1.Filter = "ServiceType=17"
        DataGridView1.DataSource = BindingSource1
        SetGrid()
    End Sub
    ''' <summary>
    ''' Call this after constructing the form and before the user posts: it reveals the log checkbox
    ''' and keeps the log type and object id that Button1_Click later passes to CreateLog.
    ''' </summary>
    Public Sub ShowLogger(logType As Integer, Id As String)
        CheckBox1.Visible = True
        logType1 = logType
        objectId = Id
    End Sub
    Private Sub SetGrid()
        ' Every column is hidden first, so only ServiceName (headed Account) and Description
        ' appear, whatever else the table holds.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = False
        Next
        With DataGridView1
            .RowHeadersVisible = True
            .BackgroundColor = Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False
            ' Full-row, single selection lets the click handlers treat SelectedRows(0) as the one
            ' chosen account.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowDrop = False
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Gainsboro
            .AlternatingRowsDefaultCellStyle.BackColor = SystemColors.Window
            .GridColor = Color.Gainsboro

            .Columns("ServiceName").Visible = True
            .Columns("ServiceName").HeaderText = "Account"

            .Columns("Description").Visible = True
            .Columns("Description").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim accountForm As New TwitterAccount
        ' The dialog is modal, so this handler waits until the account dialog closes and then
        ' disposes it.
        accountForm.ShowDialog()
        accountForm.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("Please select a Twitter account")
            Exit Sub
        End If
        If RichTextBox1.TextLength = 0 Then
            MessageBox.Show("Please enter your Twitter message")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The grid is bound to BindingSource1, so this index addresses the same row in the
            ' binding source.
            Dim rowindex = DataGridView1.SelectedRows(0).Index
            Dim accountName = BindingSource1.Item(rowindex).Item("ServiceName").ToString
            ' Exiting here still runs the Finally block, so the cursor is restored.
            If String.IsNullOrEmpty(accountName) Then Exit Sub
            ' The row's ConnectionString column holds the account's serialized access token.
            Dim token As AccessToken = AccessToken.DeSerialiseAccessToken(BindingSource1.Item(rowindex).Item("ConnectionString"))
            Dim twitterClient = New Twitter(APIKey, APISecret, token)
            Dim success = twitterClient.UpdateStatus(RichTextBox1.Text)
            If success Then MessageBox.Show("Tweet successfully sent")
            If success = True Then
                ' A log entry is written only after a successful post, and only when ShowLogger
                ' made the box visible and the user checked it.
                If CheckBox1.Visible = True And CheckBox1.Checked = True Then
                    Datasource = RSObjectModel.Application.ActiveDocument.DataObject
                    ' The tweet is logged as typed; CreateLog quotes it itself.
                    Datasource.CreateLog(logType1, objectId, "Tweet Sent: " & RichTextBox1.Text, "", 1, Now, "")
                End If
            Else
                MessageBox.Show("Tweet not sent")
            End If
        Catch ex As Exception
            ' Any exception from token parsing or posting is shown as its full exception text.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Function GetStoredAccessToken(ByVal fileName As String) As AccessToken
        ' For fileName "main" this reads MyDocuments\RSFormSettings\Twitter\main.txt; a missing
        ' file yields Nothing rather than an exception.
        Dim filePath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RSFormSettings\Twitter\" & fileName & ".txt"
        If IO.File.Exists(filePath) Then
            Dim reader As New IO.StreamReader(filePath)
            Dim theToken As String = reader.ReadToEnd
            reader.Close()
            reader.Dispose()
            Return AuthToken.Parse(theToken)
        Else
            Return Nothing
        End If
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' Both early exits still run the Finally block, so MenusUpdated is called even when
            ' nothing is deleted.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim Msg As DialogResult = MessageBox.Show("Are you sure you want to delete the selected account ?", "Delete Account", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If Msg = DialogResult.No Then Exit Sub
            Dim rowIndex As Integer = DataGridView1.SelectedRows(0).Index
            ' Find looks up the row by the table's primary key, using the first column of the
            ' selected bound row.
            Dim rec As DataRow = RSObjectModel.Application.CustomTables.Tables("Services").Rows.Find(BindingSource1(rowIndex).Item(0))
            Dim ServiceId As String = rec(0)
            RSObjectModel.Application.CustomTables.Tables("Services").Rows.Remove(rec)
            Dim Sql As String = "Delete From Services Where ServiceId = '{0}'"

            Cursor.Current = Cursors.WaitCursor


            ' Doubling single quotes keeps the id inside the SQL string literal, so an id of a'b
            ' becomes 'a''b'.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(Sql, Replace(ServiceId, "'", "''")))

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            RRdata.DataSave.MenusUpdated()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
