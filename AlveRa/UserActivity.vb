''' <summary>
''' Records user events as rows in the UserActivities table. The constructor first checks that the
''' table exists. If it is absent, the constructor switches off UserActivityRecording and records
''' nothing. Otherwise it captures the machine name and logs event 1.
''' </summary>
Public Class UserActivity
    Dim hasDeviceCol As Boolean = False
    Dim device As String = ""

    Public Sub New()
        'Test db compatibility
        Dim tab As DataTable = DataServer.SQLQuery("select * from information_schema.Tables where table_name ='UserActivities'")
        If tab.Rows.Count = 0 Then
            UserActivityRecording = False
        Else
            device = Environment.MachineName
            ' Cut to at most 30 characters.
            If device.Length > 30 Then device = device.Substring(0, 30)
            CreateUserActivity(1)
        End If
        tab.Dispose()
    End Sub

    Sub CreateUserActivity(ByVal userEvent As Integer, Optional ByVal descriptor As Integer = 0, Optional ByVal entityId As String = "")

        Dim ActivityId As String = ""
        Dim datetime As String
        Dim eventStr As String
        Dim descriptorStr As String
        Dim identifier As String

        ActivityId = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
        datetime = DateAndTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        eventStr = userEvent.ToString
        descriptorStr = descriptor.ToString
        identifier = entityId 'May not need to be populated

        Select Case userEvent
            ' Events below 3 and events 9 and 10 store the machine name in place of entityId, so
            ' the constructor's event 1 logs the device.
            Case Is < 3, 9, 10
                identifier = device
        End Select

        ' No column list is given, so the six values must match the table's column order; only the
        ' login name and identifier have their quotes doubled.
        DataSave.SQLNonQuery(String.Format("Insert Into UserActivities Values('{0}','{1}', '{2}',{3}, {4}, '{5}')", ActivityId, Replace(RSObjectModel.Application.LoginName, "'", "''"), datetime, eventStr, descriptorStr, Replace(identifier, "'", "''")))

    End Sub

End Class
