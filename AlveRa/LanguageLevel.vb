''' <summary>
''' Asks how well the candidate speaks a language. The node text names the language with its present
''' level in brackets, e.g. "French (Fluent)", which is preselected; a level may also be typed.
''' </summary>
Public Class LanguageLevel
    Private Shared ReadOnly Levels() As String = {"Basic", "Conversational", "Business", "Fluent", "Native"}
    Public Property SelectedFluency As String = ""

    Public Sub New(ByVal nodeText As String, ByVal attachmentId As Object)
        InitializeComponent()
        Dim level As String = CurrentLevel(nodeText)
        Label1.Text = If(level = "", nodeText, nodeText.Substring(0, nodeText.Length - level.Length - 3))
        ComboBox1.Items.AddRange(Levels)
        ComboBox1.Text = level
    End Sub

    ''' <summary>
    ''' The level in the brackets that end the node text, or "" when there are none.
    ''' </summary>
    Public Shared Function CurrentLevel(ByVal nodeText As String) As String
        Dim i As Integer = nodeText.LastIndexOf(" (")
        If i < 0 OrElse Not nodeText.EndsWith(")") Then Return ""
        Return nodeText.Substring(i + 2, nodeText.Length - i - 3)
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SelectedFluency = ComboBox1.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
