''' <summary>
''' Form that moves one user's records to another user. On load, both checked lists are filled with
''' the same sorted user names. The button handler insists on exactly one distinct user in each list
''' before calling TransferUser. TransferUser runs either the plain or the full data-service
''' transfer, depending on RadioButton1, and reports the resulting message.
''' </summary>
Public Class UserTransfer

    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim iContacts As Integer = 0, totalContacts As Integer = 0, iVacancies As Integer = 0, iDiary As Integer = 0, iCompanies As Integer = 0
    Dim sFrom, sTo As String
    ''' <summary>
    ''' Field reused as the loop variable when the user lists are filled.
    ''' </summary>
    Dim dv As DataRowView

    Private Sub UserTransfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dvUsers As New DataView(RRdata.dtUsers)
            ' CurrentRows leaves out deleted rows, so users removed but not yet saved are not
            ' offered.
            dvUsers.RowStateFilter = DataViewRowState.CurrentRows
            dvUsers.Sort = "Username ASC"
            For Each dv In dvUsers

                ' Both lists get identical items in the same order, so a user's position matches
                ' in each.
                CheckedListBox1.Items.Add(dv("UserName"), False)
                CheckedListBox2.Items.Add(dv("UserName"), False)
            Next
        Catch
        End Try


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckedListBox1.CheckedItems.Count = 0 Then
            MessageBox.Show("Please check a User in the From box")
            Exit Sub
        End If
        If CheckedListBox1.CheckedItems.Count > 1 Then
            MessageBox.Show("Only check one User")
            Exit Sub
        End If
        If CheckedListBox2.CheckedItems.Count = 0 Then
            MessageBox.Show("Please check a User in the To box")
            Exit Sub
        End If
        If CheckedListBox2.CheckedItems.Count > 1 Then
            MessageBox.Show("Only check one User")
            Exit Sub
        End If
        ' Index 0 is safe here because the checks above guarantee exactly one checked item in each
        ' list.
        sFrom = CheckedListBox1.CheckedItems(0)
        sTo = CheckedListBox2.CheckedItems(0)
        If sFrom = sTo Then
            MessageBox.Show("Users cannot be the same")
            Exit Sub
        End If
        ' The form closes after the transfer whatever its outcome; error messages are shown inside
        ' TransferUser.
        TransferUser()
        Me.Close()
    End Sub


    Private Sub TransferUser()
        ' Transfer from one user to another
        Try
            Dim sMsg As String = ""
            Cursor.Current = Cursors.WaitCursor
            ' RadioButton1 selects the plain ChangeUser call; any other choice runs
            ' FullChangeUser.
            If RadioButton1.Checked = True Then
                sMsg = RRdata.DataSave.ChangeUser(sFrom, sTo)
            Else
                ' A socket error reaches the outer handlers; any other failure of the full
                ' transfer shows its error text along with the database-update hint.
                Try
                    sMsg = RRdata.DataSave.FullChangeUser(sFrom, sTo)
                Catch SockEx As System.Net.Sockets.SocketException
                    ' Rethrowing sends the socket error to the outer handler, which shows the
                    ' service-unavailable message instead of the database hint.
                    Throw
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Full User Transfer failed: " & ex.Message & vbCrLf & "Your database may need updating to support Full User Transfer")
                    Exit Sub
                End Try
            End If
            Cursor.Current = Cursors.Default
            MessageBox.Show(sMsg)
            Exit Sub
        Catch SockEx As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
            Exit Sub
        Finally
            ' Runs even after the Exit Sub statements above, so the wait cursor is always reset.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

   
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class
