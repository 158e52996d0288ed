''' <summary>
''' The coordinates of a postcode: latitude and longitude, and the British National Grid reference.
''' </summary>
Public Class GeoData
    Public Property Latitude As Double
    Public Property Longitude As Double
    Public Property GridEast As Integer
    Public Property GridNorth As Integer
    Public Property District As String = ""
End Class
