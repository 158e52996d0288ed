''' <summary>
''' Passes requests to show a CV file or clear the CV panel on as events, and does nothing when no
''' handler is attached.
''' </summary>
Public Class ListsController
#Region "Custom events to listen/send from/to controls"
    Public Event ShowCVFile(ByVal filename As String)
    Public Event ClearCV(ByVal text As String)
#End Region
#Region "Public methods"
    Public Sub ClearCVPanel(ByVal text As String)
        RaiseEvent ClearCV(text)
    End Sub
    Public Sub ShowCV(ByVal filename As String)
        RaiseEvent ShowCVFile(filename)
    End Sub
#End Region
End Class
