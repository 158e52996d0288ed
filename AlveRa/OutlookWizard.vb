' Turns user choices on this form into integer codes raised through the OutlookAction event, so
' the subscriber decides what each choice does. The two radio buttons each show one of two panels
' at the same spot and raise 0 or 1. The two buttons raise 2 and 3, and the link handlers raise 4
' and 5.
Imports ComponentFactory.Krypton.Toolkit
Public Class OutlookWizard
    ''' <summary>
    ''' Index is 0 or 1 for the radio buttons, 2 or 3 for the buttons, and 4 or 5 for the links.
    ''' </summary>
    Public Event OutlookAction(ByVal Index As Integer)
    Private Sub OutlookWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = SystemColors.Window
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' CheckedChanged also fires when the button loses its check, so both panels are hidden on
        ' either change. Only the checked branch shows a panel and raises the event.
        Panel5.Visible = False
        Panel6.Visible = False
        If RadioButton1.Checked Then
            Panel5.Visible = False
            Panel6.Visible = True
            ' Both panels are placed at (0, 150), so whichever one is visible fills the same area.
            Panel6.Location = New Point(0, 150)
            RaiseEvent OutlookAction(0)
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Panel5.Visible = False
        Panel6.Visible = False
        If RadioButton2.Checked Then
            Panel6.Visible = False
            Panel5.Visible = True
            Panel5.Location = New Point(0, 150)
            RaiseEvent OutlookAction(1)
        End If
    End Sub

    Private Sub LinkLabel31_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        RaiseEvent OutlookAction(4)
    End Sub

    Private Sub LinkLabel32_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        RaiseEvent OutlookAction(5)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RaiseEvent OutlookAction(2)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        RaiseEvent OutlookAction(3)
    End Sub
End Class
