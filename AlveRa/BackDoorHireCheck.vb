''' <summary>
''' A dialog that, once confirmed, schedules a follow-up callback for a contact as a row in the
''' diary table, an Outlook entry, or both, depending on CheckBox2 and CheckBox1. The constructor
''' stores the contact id and the candidate, client and company names used to build the entry
''' subject. After load, any date the user picks marks the date as user-chosen and ticks CheckBox2.
''' Otherwise Button1 picks a default date from the radio buttons. Both buttons detach the date
''' handler before closing or changing the picker in code.
''' </summary>
Public Class BackDoorHireCheck

    Dim contactId As String
    Dim candidateName As String
    Dim clientName As String
    ''' <summary>
    ''' Set only by the date handler; while False, Button1 overwrites the picker with a radio-based
    ''' default date.
    ''' </summary>
    Dim dateSetByUser As Boolean = False
    Dim company As String

    Public Sub New(ByVal Id As String, ByVal candName As String, ByVal client As String, ByVal comp As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contactId = Id
        candidateName = candName
        clientName = client
        company = comp

    End Sub

    Private Sub BackDoorHireCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Attached here rather than with Handles, so only date changes after load count as a user
        ' choice.
        AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
    End Sub

    Private Sub CreateCallBack()
        Dim diaryTab As DataTable = DirectCast(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable")

        Dim row As DataRow

        If CheckBox2.Checked Then
            row = diaryTab.NewRow
            row(0) = RSObjectModel.Application.Factory.GetStringKey
            ' Fixed at 10:00 on the chosen day, e.g. a picker value of 3 Mar 14:25 becomes 3 Mar
            ' 10:00.
            row("ItemDate") = DateTimePicker1.Value.Date.AddHours(10)
            row("Time") = "10:00"
            row("Icon") = 3
            row("Type") = 3
            row("Regdate") = DateTime.Now
            row("TaskCompleted") = False
            row("ContactId") = contactId
            row("UserId") = userId
            row("Username") = RSObjectModel.Application.LoginName
            row("Descriptor") = "Backdoor Hiring Check"
            ' The date in the subject is today's date, not the callback date.
            row("Subject") = "CV Sent of " & candidateName & " to " & clientName & "(" & company & ") on " & Date.Today.ToString("dd MMM yyyy")
            row("Text") = ""
            diaryTab.Rows.Add(row)
        End If

        If CheckBox1.Checked Then
            DiaryData.AddToOutlook(DateTimePicker1.Value.Date.AddHours(10), "CV Sent of " & candidateName & " to " & clientName & "(" & company & ") on " & Date.Today.ToString("dd MMM yyyy"), "Backdoor Hiring Check", 0.5)
        End If

    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)
        dateSetByUser = True
        CheckBox2.Checked = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Detached first so the date changes made below neither set dateSetByUser nor tick
        ' CheckBox2.
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        If Not CheckBox1.Checked And Not CheckBox2.Checked Then
            Me.Close()
            Exit Sub
        End If
        ' RadioButton1 gives five months ahead, e.g. 10 Jan becomes 10 Jun, and RadioButton2 gives
        ' eleven; with neither checked the picker keeps its value.
        If Not dateSetByUser Then
            If RadioButton1.Checked = True Then
                DateTimePicker1.Value = Date.Today.AddMonths(5)
            End If
            If RadioButton2.Checked = True Then
                DateTimePicker1.Value = Date.Today.AddMonths(11)
            End If
        End If
        ' Weekend dates move forward two days, so Saturday becomes Monday and Sunday becomes
        ' Tuesday.
        If DateTimePicker1.Value.DayOfWeek = DayOfWeek.Saturday Or DateTimePicker1.Value.DayOfWeek = DayOfWeek.Sunday Then DateTimePicker1.Value = DateTimePicker1.Value.AddDays(2)
        If CheckBox2.Checked Or CheckBox1.Checked Then CreateCallBack()
        MessageBox.Show("Call back created")
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
        Me.Close()
    End Sub
End Class
