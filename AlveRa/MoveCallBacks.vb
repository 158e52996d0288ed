' A dialog for choosing a user name and a date from today onward. On OK it returns them through
' the public UserName and SelectedDate fields. The caller passes the current user to the
' constructor, shows the form, and reads the fields when the DialogResult is OK. On load the user
' list is filled from menuSource.Users and preselected with the passed name.
Imports RSBusinessLogic2
Imports RSDatasave2
Imports System.Data.SqlClient

Public Class MoveCallBacks

    Inherits System.Windows.Forms.Form

    ' public fields 
    Public UserName As String
    ''' <summary>
    ''' This defaults to today, so pressing OK without touching the calendar returns today, which
    ''' matches the text box.
    ''' </summary>
    Public SelectedDate As Date = Date.Today

    Public Sub New(ByVal user As String)
        InitializeComponent()
        UserName = user
    End Sub

    Private Sub MoveCallBacks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' fill the combobox 

        Dim user As DataRowView
        For Each user In menuSource.Users
            ComboBox1.Items.Add(user("Username"))
        Next

        ComboBox1.Text = UserName

        ' A MinDate of today stops the calendar from offering past dates.
        MonthCalendar1.MinDate = Date.Today
        TextBox1.Text = Date.Today.ToString("dd MMM yyyy")

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Return the new User and Date and quit 
        UserName = ComboBox1.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Close without action 
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' e.Start is the first day of the selected range.
        SelectedDate = e.Start
        TextBox1.Text = e.Start.ToString("dd MMM yyyy")
    End Sub
End Class
