''' <summary>
''' Looks a postcode up on the data server's search service, which holds British National Grid
''' references, and works out latitude and longitude from the grid reference (inverse Transverse
''' Mercator on the Airy 1830 ellipsoid, as the Ordnance Survey publishes it; the result is on OSGB36,
''' within about 100 m of WGS84). Returns Nothing when the postcode is unknown or the service fails.
''' </summary>
Public Class GetLatLong

    Public Function GetGeoValues(postcode As String, Optional country As String = "") As GeoData
        If String.IsNullOrEmpty(postcode) Then Return Nothing
        Try
            Dim codes As Hashtable = RSObjectModel.Application.DataService.WDSSearch.GetGeoCodes(postcode.Trim)
            If codes Is Nothing OrElse codes.Count = 0 Then Return Nothing
            Dim geo As New GeoData With {.GridEast = CInt(codes("XCoord")), .GridNorth = CInt(codes("YCoord"))}
            Dim lat, lon As Double
            GridToLatLong(geo.GridEast, geo.GridNorth, lat, lon)
            geo.Latitude = Math.Round(lat, 6)
            geo.Longitude = Math.Round(lon, 6)
            Return geo
        Catch ex As Exception
            RSObjectModel.Application.ShowStatus(Me, "Postcode lookup failed")
            Return Nothing
        End Try
    End Function

    Private Shared Sub GridToLatLong(east As Double, north As Double, ByRef lat As Double, ByRef lon As Double)
        Const a As Double = 6377563.396, b As Double = 6356256.909, f0 As Double = 0.9996012717
        Const e0 As Double = 400000, n0 As Double = -100000
        Dim lat0 As Double = 49 * Math.PI / 180, lon0 As Double = -2 * Math.PI / 180
        Dim e2 As Double = 1 - (b * b) / (a * a), n As Double = (a - b) / (a + b)
        Dim m As Double = 0
        lat = lat0
        Do
            lat += (north - n0 - m) / (a * f0)
            Dim dl As Double = lat - lat0, sl As Double = lat + lat0
            m = b * f0 * ((1 + n + 1.25 * n ^ 2 + 1.25 * n ^ 3) * dl -
                (3 * n + 3 * n ^ 2 + 2.625 * n ^ 3) * Math.Sin(dl) * Math.Cos(sl) +
                (1.875 * n ^ 2 + 1.875 * n ^ 3) * Math.Sin(2 * dl) * Math.Cos(2 * sl) -
                (35 / 24) * n ^ 3 * Math.Sin(3 * dl) * Math.Cos(3 * sl))
        Loop While Math.Abs(north - n0 - m) >= 0.00001

        Dim s As Double = Math.Sin(lat), t As Double = Math.Tan(lat), sec As Double = 1 / Math.Cos(lat)
        Dim nu As Double = a * f0 / Math.Sqrt(1 - e2 * s * s)
        Dim rho As Double = a * f0 * (1 - e2) / (1 - e2 * s * s) ^ 1.5
        Dim eta2 As Double = nu / rho - 1
        Dim d As Double = east - e0
        lat = lat - t / (2 * rho * nu) * d ^ 2 +
            t / (24 * rho * nu ^ 3) * (5 + 3 * t ^ 2 + eta2 - 9 * t ^ 2 * eta2) * d ^ 4 -
            t / (720 * rho * nu ^ 5) * (61 + 90 * t ^ 2 + 45 * t ^ 4) * d ^ 6
        lon = lon0 + sec / nu * d -
            sec / (6 * nu ^ 3) * (nu / rho + 2 * t ^ 2) * d ^ 3 +
            sec / (120 * nu ^ 5) * (5 + 28 * t ^ 2 + 24 * t ^ 4) * d ^ 5 -
            sec / (5040 * nu ^ 7) * (61 + 662 * t ^ 2 + 1320 * t ^ 4 + 720 * t ^ 6) * d ^ 7
        lat *= 180 / Math.PI
        lon *= 180 / Math.PI
    End Sub
End Class
