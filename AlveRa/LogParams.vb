''' <summary>
''' One item a Log entry is written against: its own LogItems key, the item's id and the log type.
''' </summary>
Public Class LogParams
    Public Property LogItemId As String
    Public Property ItemId As String
    Public Property LogType As Integer

    Public Sub New(logItemId As String, itemId As String, logType As Integer)
        Me.LogItemId = logItemId
        Me.ItemId = itemId
        Me.LogType = logType
    End Sub
End Class
