''' <summary>
''' Keeps the panel and its two labels coloured to match the application's UI style. On load it
''' applies the current style and subscribes to the application's style-change event, then reapplies
''' colours on each change; it unsubscribes when disposed.
''' </summary>
Public Class WebManagerPanel
    Private Sub WebManagerPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Panel1 starts with the "O" colour, so if the current style matches no prefix the panel
        ' keeps it while the labels keep their designer colours.
        Me.Panel1.BackColor = Color.FromArgb(193, 216, 240)
        Style(RSObjectModel.Application.UIStyle)
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub WebManagerPanel_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Without this, the event source would keep a reference to this panel and raise into it
        ' after disposal.
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        Try
            ' Prefixes are checked in order and case-sensitively, and a style matching none leaves
            ' the colours unchanged. A Nothing style throws here and is reported through the
            ' message box below.
            If Style.StartsWith("O") Then
                Me.Panel1.BackColor = Color.FromArgb(193, 216, 240)
                Me.Label1.BackColor = Color.FromArgb(193, 216, 240)
                Me.Label2.BackColor = Color.FromArgb(193, 216, 240)
            ElseIf Style.StartsWith("ID") Then
                Me.Panel1.BackColor = System.Drawing.SystemColors.Control
                Me.Label1.BackColor = System.Drawing.SystemColors.Control
                Me.Label2.BackColor = System.Drawing.SystemColors.Control
            ElseIf Style.StartsWith("Si") Then
                Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
                Me.Label1.BackColor = System.Drawing.SystemColors.ControlLight
                Me.Label2.BackColor = System.Drawing.SystemColors.ControlLight
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
