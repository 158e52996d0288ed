' Shows every system time zone in a list box. When the user confirms a choice with the first
' button or a double-click, it stores that zone's standard name and closes with DialogResult.OK.
' The second button closes with Cancel and leaves the stored value as it was.
Imports System.Windows.Forms

Public Class TimeZoneSelector
    Private timeZone1 As String = ""

    Property TimeZone() As String
        Get
            Return timeZone1
        End Get
        Set(ByVal Value As String)
            timeZone1 = Value
        End Set
    End Property
    ''' <summary>
    ''' This list runs parallel to ListBox1.Items: both are filled in the same loop, so a list-box
    ''' index picks out the matching standard name.
    ''' </summary>
    Private standardNames As New List(Of String)
    Private Sub TimeZoneSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' List all the systems timezones 
        For Each z As TimeZoneInfo In TimeZoneInfo.GetSystemTimeZones()
            ListBox1.Items.Add(z.DisplayName)
            standardNames.Add(z.StandardName)
        Next
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedItems.Count <> 0 Then
            timeZone1 = standardNames.Item(ListBox1.SelectedIndex)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItems.Count <> 0 Then
            timeZone1 = standardNames.Item(ListBox1.SelectedIndex)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
