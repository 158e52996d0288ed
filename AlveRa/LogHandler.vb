''' <summary>
''' One log entry to be written against an item: set the fields, then Save writes it through Log.
''' An entry without an ItemId is not saved.
''' </summary>
Public Class LogHandler
    Public Property ItemId As String
    Public Property CompanyId As String = ""
    Public Property LogType As Integer
    Public Property Subject As String = ""
    Public Property LogItemText As String = ""
    Public Property LogIcon As Integer = 1
    Public Property ItemDate As DateTime = DateTime.Now

    Public Sub New()
    End Sub

    Public Sub New(Id As String)
        ItemId = Id
    End Sub

    Public Sub Save()
        If String.IsNullOrEmpty(ItemId) Then Exit Sub
        Dim entry As New Log(ItemId, LogType, LogIcon) With {
            .Subject = If(Subject, ""),
            .LogData = If(LogItemText, ""),
            .LogDate = ItemDate,
            .CompanyId = If(CompanyId, "")
        }
        entry.SaveLogs()
    End Sub
End Class
