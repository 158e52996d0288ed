''' <summary>
''' One year of the references board: a code per month (2 obtained, 3 chasing, 4 no reference).
''' The grid shows the properties in this order, the year first.
''' </summary>
Public Class RefData
    Public Property Year As Integer
    Public Property Jan As Integer
    Public Property Feb As Integer
    Public Property Mar As Integer
    Public Property Apr As Integer
    Public Property May As Integer
    Public Property Jun As Integer
    Public Property Jul As Integer
    Public Property Aug As Integer
    Public Property Sep As Integer
    Public Property Oct As Integer
    Public Property Nov As Integer
    Public Property Dec As Integer

    Public Sub New(year As Integer)
        Me.Year = year
    End Sub
End Class
