''' <summary>
''' One entry of the executive-search site's lists (industries, specializations, cities, languages).
''' </summary>
Public Class Industry
    Public Property id As Integer
    Public Property name As String
End Class
