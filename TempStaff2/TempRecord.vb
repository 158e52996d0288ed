''' <summary>
''' The work record tab of one operative; the record itself is a TempRecControl.
''' </summary>
Public Class TempRecord

    Public Sub New(contactId As String)
        InitializeComponent()
        Controls.Add(New TempRecControl(contactId) With {.Dock = DockStyle.Fill})
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        Return True
    End Function

End Class
