''' <summary>
''' One page the controller tracks: its id, the form shown on it and the page itself. The form is
''' reached late-bound through CloseForm and CloseRequested.
''' </summary>
Public Class TabItem
    Public Property ItemId As String
    Public Property ItemInstance As Object
    Public Property Tab As Crownwood.DotNetMagic.Controls.TabPage
End Class

''' <summary>
''' The controller's list of open pages.
''' </summary>
Public Class TabBase
    Inherits List(Of TabItem)
End Class
