''' <summary>
''' Lets the user reschedule or delete one diary meeting, found by its DiaryItemId. Load first looks
''' for the row in the application's in-memory DiaryTable; if it is not there, the row is fetched
''' from the server, merged into the document's data set, and flagged as not local. Editing the
''' picker sets NewDate. OK then logs the change and writes it either to the in-memory row or to the
''' server by an update statement. Delete logs, removes any local row and deletes on the server. The
''' picker handler is attached only after the picker has been filled, so loading never counts as a
''' change.
''' </summary>
Public Class MeetingEdit
    Dim diaryItemId As String
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim drItem As DataRow
    Dim localDiaryRecord As Boolean
    ''' <summary>
    ''' Left at Nothing (Date.MinValue) until the picker fires ValueChanged; Button1_Click saves
    ''' only when this has moved off that value.
    ''' </summary>
    Property NewDate As Date = Nothing
    Property OriginalDate As Date = Nothing

    Sub New(Id As String)
        InitializeComponent()
        diaryItemId = Id
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
    End Sub

 
    Private Sub MeetingEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim drContact As DataRow
        ' Finding the row here means it is held in memory, so later edits go to this row rather
        ' than to the server.
        drItem = RSObjectModel.Application.CustomTables.Tables("DiaryTable").Rows.Find(diaryItemId)
        If drItem Is Nothing Then
            Dim diaryTable As DataTable = RRdata.DataServer.SQLQuery(String.Format("Select * From DiaryTable Where DiaryItemId='{0}'", Replace(diaryItemId, "'", "''")))
            If diaryTable.Rows.Count > 0 Then
                ' Merge pairs tables by name, so the server result is renamed to land in the data
                ' set's own DiaryTable, where it is then looked up by id.
                diaryTable.TableName = "DiaryTable"
                dsData.Merge(diaryTable)
                drItem = dsData.Tables("DiaryTable").Rows.Find(diaryItemId)
                localDiaryRecord = False
            End If
        Else
            localDiaryRecord = True
        End If
        ' Neither lookup found the meeting, so the form closes at once with Cancel.
        If drItem Is Nothing Then
            DialogResult = DialogResult.Cancel
            Datasource = Nothing
            Close()
            Return
        End If
        ' If the contact is missing, the picker stays unset and no handler is attached, so NewDate
        ' remains Nothing and OK saves nothing.
        drContact = Datasource.ContactsTable.Rows.Find(drItem("ContactId").ToString)
        If drContact IsNot Nothing Then
            TextBox1.Text = drContact("DisplayName").ToString
            DateTimePicker1.CustomFormat = "dd MMM yyyy HH:mm"
            DateTimePicker1.Value = drItem("ItemDate")
            OriginalDate = drItem("ItemDate")
            ' Attached after Value is assigned, so filling the picker on load does not set
            ' NewDate.
            AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If NewDate <> Nothing Then
            Dim oldMeetingItem As String = OriginalDate.ToString("dd MMM yyyy HH:mm")
            Dim newMeetingStr As String = NewDate.ToString("dd MMM yyyy HH:mm")
            Dim newMeetingTime As String = NewDate.ToString("HH:mm")
            'write a log BEFORE the meeting data is changed as after it will be impossible to find dairy record on the contact
            Datasource.CreateLog(0, drItem("ContactId").ToString, String.Format("Meeting changed from {0} to {1}", oldMeetingItem, newMeetingStr), "", LogTypes.Meeting, Date.Now, drItem("DiaryItemId").ToString)
            ' A meeting moved to 14:30 stores "14:30" in Time, both in memory and in the update
            ' string, and in both cases clears its reminder.
            If localDiaryRecord Then
                drItem("ItemDate") = NewDate
                drItem("Time") = NewDate.ToString("HH:mm")
                drItem("Reminder") = DBNull.Value
                drItem.EndEdit()
            Else
                'has to call the server 
                RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate='{0}', Time='{1}', Reminder={2} Where DiaryItemId ='{3}'",
                                                      newMeetingStr, newMeetingTime, "NULL", Replace(diaryItemId, "'", "''")))

            End If
        End If
        DialogResult = DialogResult.OK
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        Datasource = Nothing
        Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = DialogResult.Cancel
        Datasource = Nothing
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        Close()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim oldMeetingItem As String = OriginalDate.ToString("dd MMM yyyy HH:mm")
        ' Unlike the change log, this entry passes an empty diary id because the record is about
        ' to go.
        Datasource.CreateLog(0, drItem("ContactId").ToString, String.Format("Meeting on {0} deleted", oldMeetingItem), "", LogTypes.Meeting, Date.Now, "")
        If localDiaryRecord Then
            ' Only a locally held row is removed from memory, but the server delete below runs in
            ' both cases.
            RSObjectModel.Application.CustomTables.Tables("DiaryTable").Rows.Remove(drItem)
        End If
        RRdata.DataSave.SQLNonQuery(String.Format("Delete From DiaryTable where DiaryItemId='{0}'", Replace(diaryItemId, "'", "''")))
        ' Cancel is returned even though the meeting was deleted.
        DialogResult = DialogResult.Cancel
        Datasource = Nothing
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        Close()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)
        NewDate = DateTimePicker1.Value
    End Sub
End Class
