' AddSearch.SetPropertyValues: the value list offered for the field picked in ComboBox2.
Partial Public Class AddSearch

    ''' <summary>
    ''' Fills ComboBox3 with the known values of the field named in ComboBox2: the lookup lists for
    ''' sectors, locations, consultants, statuses and certificates, True/False for a yes/no column of
    ''' the loaded tables. Any other field leaves the list empty for free text.
    ''' </summary>
    Private Sub SetPropertyValues()
        Dim field As String = ComboBox2.Text
        Dim dv As DataView = Nothing
        Dim column As String = "StatusValue"
        ComboBox3.Items.Clear()
        ComboBox3.Text = ""
        Select Case field
            Case "Sector", "SectorWanted"
                dv = RRdata.menuSource.Sectors()
                column = "Sector"
            Case "Location", "LocationWanted"
                dv = RRdata.menuSource.Locations()
                column = "Location"
            Case "UserName"
                dv = RRdata.menuSource.Users()
                column = "UserName"
            Case "ContactStatus"
                dv = If(searchObject.SearchFor = "Clients", RRdata.menuSource.ClientStatus(), RRdata.menuSource.CandidateStatus())
            Case "CompanyStatus"
                dv = RRdata.menuSource.CompanyStatus()
            Case "JobStatus"
                dv = RRdata.menuSource.VacancyStatus()
            Case "Clearance"
                dv = RRdata.menuSource.GetClearances()
                column = "Certificate"
            Case Else
                For Each table As DataTable In dsData.Tables
                    If table.Columns.Contains(field) AndAlso table.Columns(field).DataType Is GetType(Boolean) Then
                        ComboBox3.Items.AddRange({"True", "False"})
                        Exit For
                    End If
                Next
        End Select
        If dv Is Nothing Then Exit Sub
        For Each row As DataRowView In dv
            Dim value As String = row(column).ToString.Trim
            If value <> "" AndAlso Not ComboBox3.Items.Contains(value) Then ComboBox3.Items.Add(value)
        Next
        dv.Dispose()
    End Sub

End Class
