''' <summary>
''' Shows a four-choice gender picker that stores the first radio button change as "Male", "Female",
''' "Other" or an empty string in Gender and then closes itself, so the caller reads Gender after
''' the form is gone.
''' </summary>
Public Class GenderQuery

    Public Property Gender As String = String.Empty

    Private Sub GenderQuery_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' RadioButton1 is cleared before any handler is attached, so this reset never counts as a
        ' choice or closes the form.
        RadioButton1.Checked = False
        AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        AddHandler RadioButton2.CheckedChanged, AddressOf RadioButton2_CheckedChanged
        AddHandler RadioButton3.CheckedChanged, AddressOf RadioButton3_CheckedChanged
        AddHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)
        Gender = "Male"
        OnClose()
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs)
        Gender = "Female"
        OnClose()
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs)
        Gender = "Other"
        OnClose()
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs)
        Gender = String.Empty
        OnClose()
    End Sub

    ''' <summary>
    ''' Detaching all four handlers first stops later check changes from running OnClose again.
    ''' </summary>
    Private Sub OnClose()
        RemoveHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        RemoveHandler RadioButton2.CheckedChanged, AddressOf RadioButton2_CheckedChanged
        RemoveHandler RadioButton3.CheckedChanged, AddressOf RadioButton3_CheckedChanged
        RemoveHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
        Me.Close()
    End Sub
End Class
