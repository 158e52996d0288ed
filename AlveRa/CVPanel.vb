''' <summary>
''' The CV of the contact picked in a call-back or search list, as rich text. The list's controller
''' names the CV file on the file server, or clears the panel with a note; a search controller also
''' has the search's skills marked in the CV.
''' </summary>
Public Class CVPanel

    Public Sub New(ByVal controller As SalesController)
        InitializeComponent()
        AddHandler controller.ShowCVFile, AddressOf ShowCV
        AddHandler controller.ClearCV, AddressOf ClearCV
    End Sub

    Public Sub New(ByVal controller As SearchController)
        InitializeComponent()
        AddHandler controller.ShowCVFile, AddressOf ShowCV
        AddHandler controller.ClearCV, AddressOf ClearCV
        AddHandler controller.HighlightCVSkill, AddressOf Highlight
    End Sub

    Private Sub ShowCV(ByVal filename As String)
        Dim tempFile As String = RRdata.FileServer.ToTempFile(filename)
        If tempFile Is Nothing Then
            ClearCV("CV file not found")
            Exit Sub
        End If
        If Not C2Summary.LoadCV(RichTextBox1, tempFile) Then ClearCV("This CV cannot be shown here")
        IO.File.Delete(tempFile)
    End Sub

    Private Sub ClearCV(ByVal text As String)
        RichTextBox1.Clear()
        RichTextBox1.Text = text
    End Sub

    ''' <summary>
    ''' Marks each whole-word occurrence of the skill in yellow.
    ''' </summary>
    Private Sub Highlight(ByVal skill As String)
        If String.IsNullOrEmpty(skill) Then Exit Sub
        Dim at As Integer = RichTextBox1.Find(skill, 0, RichTextBoxFinds.WholeWord)
        While at >= 0
            RichTextBox1.SelectionBackColor = Color.Yellow
            If at + skill.Length >= RichTextBox1.TextLength Then Exit While
            at = RichTextBox1.Find(skill, at + skill.Length, RichTextBoxFinds.WholeWord)
        End While
        RichTextBox1.Select(0, 0)
    End Sub
End Class
