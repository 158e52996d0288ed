''' <summary>
''' Exception that stores caller-supplied text, read back through Text rather than the inherited
''' Message.
''' </summary>
Public Class NoDataException
    Inherits ApplicationException

    Private ExText As String
    Public Sub New(ByVal text As String)
        ExText = text
    End Sub
    Public Function Text() As String
        Return ExText
    End Function
End Class
