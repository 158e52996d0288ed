''' <summary>
''' Constructing the object immediately looks up the Settings rows with Id 242 that are addressed to
''' either the current login name or this machine's name, and acts on each one in order of its
''' IntValue1 code. Code 0 shows a message, 2 closes the application, and 3 suspends the login and
''' then closes. Each handler deletes its row after acting on it, so a command fires once.
''' </summary>
Public Class RemoteActions
    Sub New()
        Run()
    End Sub

    Private Sub Run()
        Dim username As String = My.Computer.Name
        ' Sorting by IntValue1 lets pending messages (0) show before a close (2 or 3) ends the
        ' process.
        Dim sql As String = $"Select * from Settings where Id=242 AND (Username ='{SqlText(RSObjectModel.Application.LoginName)}' OR StrValue2 ='{SqlText(username)}') order by IntValue1"
        Dim dt As DataTable = Nothing
        Try
            dt = RRdata.DataServer.SQLQuery(sql)
            If dt.Rows.Count = 0 Then Exit Sub

            For Each dr As DataRow In dt.Rows
                ' Rows with any other code, such as 1, are skipped and stay in the table.
                Select Case CInt(dr("IntValue1"))
                    Case 0
                        SendMessage(dr)
                    Case 2
                        CloseRS(dr)
                    Case 3
                        RemoveUser(dr)
                End Select
            Next
        Catch ex As Exception
            ' Any failure stops processing of the remaining rows and shows the full exception
            ' text.
            MessageBox.Show(ex.ToString())
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try
    End Sub

    Private Sub SendMessage(ByRef dr As DataRow)
        MessageBox.Show(dr("StrValue1").ToString())
        DeleteSetting(dr)
    End Sub

    Private Sub CloseRS(ByRef dr As DataRow)
        If Not String.IsNullOrEmpty(dr("StrValue1").ToString()) Then
            MessageBox.Show(dr("StrValue1").ToString())
        Else
            MessageBox.Show("RS will now close")
        End If
        ' The row must be deleted before End, which stops the process at once; otherwise the close
        ' would repeat on every start.
        DeleteSetting(dr)
        End
    End Sub
    Private Sub RemoveUser(ByRef dr As DataRow)
        If String.IsNullOrEmpty(dr("StrValue2").ToString()) Then
            'username wasnt supplied, so no close
            DeleteSetting(dr)
            Exit Sub
        End If
        RRdata.ConfigObject.ClearConfigFolder()
        ' The account suspended is the current login, not the name held in StrValue2.
        Dim suspended As String = $"Update Users Set Suspended='true' where Username= '{SqlText(RSObjectModel.Application.LoginName)}'"
        RRdata.DataSave.SQLNonQuery(suspended)
        DeleteSetting(dr)
        If Not String.IsNullOrEmpty(dr("StrValue1").ToString()) Then
            MessageBox.Show(dr("StrValue1").ToString())
        Else
            MessageBox.Show("RS will now close")
        End If
        End
    End Sub
    Private Sub DeleteSetting(ByRef dr As DataRow)
        ' The first column of the row is taken as the SettingsId key.
        Dim deleteSql As String = $"Delete From Settings where SettingsId='{SqlText(dr(0).ToString())}'"
        RRdata.DataSave.SQLNonQuery(deleteSql)
    End Sub

    ''' <summary>
    ''' Doubling quotes keeps values inside SQL string literals, so O'Neil becomes O''Neil; Nothing
    ''' becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function
End Class
