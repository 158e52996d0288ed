''' <summary>
''' Plans a run of call backs for a contact: the first call, the days between calls and the number
''' of calls. OK adds a call back diary entry for each call and saves the diary.
''' </summary>
Public Class SetCallPlan
    Private ReadOnly contactId As String

    Public Sub New(ByVal Id As String)
        InitializeComponent()
        contactId = Id
        ' The first call defaults to ten o'clock tomorrow.
        DateTimePicker1.Value = Date.Today.AddDays(1).AddHours(10)
    End Sub

    ''' <summary>
    ''' The i-th date is first plus i times intervalDays days, keeping the time of day; e.g. first
    ''' at 10:00, interval 7 and count 3 give that day, a week later and two weeks later, each at
    ''' 10:00. A count of zero or less gives an empty list.
    ''' </summary>
    Public Shared Function PlanDates(ByVal first As Date, ByVal intervalDays As Integer, ByVal count As Integer) As List(Of Date)
        Dim dates As New List(Of Date)
        For i As Integer = 0 To count - 1
            dates.Add(first.AddDays(i * intervalDays))
        Next
        Return dates
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim name As String = ""
        ' The contact's display name starts each subject; a contact that isn't found leaves it
        ' empty.
        Dim contact As DataRow = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).FindContact(contactId)
        If contact IsNot Nothing Then name = contact("DisplayName").ToString
        Dim diary As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable")
        ' Each planned call becomes one new diary row, and all are added before the single save
        ' below, so the plan is written together.
        For Each callDate As Date In PlanDates(DateTimePicker1.Value, CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value))
            Dim callBack As DataRow = diary.NewRow
            callBack(0) = RSObjectModel.Application.Factory.GetStringKey
            callBack("ItemDate") = callDate
            callBack("Time") = callDate.ToString("HH:mm")
            callBack("RegDate") = Date.Now
            callBack("Username") = RRdata.sLogInName
            callBack("ContactId") = contactId
            callBack("Type") = 3
            callBack("Icon") = 3
            callBack("Subject") = name & " Call Back on "
            callBack("Text") = TextBox1.Text
            callBack("TaskCompleted") = False
            diary.Rows.Add(callBack)
        Next
        RRdata.DiaryData.UpdateTables(True)
        DialogResult = DialogResult.OK
    End Sub
End Class
