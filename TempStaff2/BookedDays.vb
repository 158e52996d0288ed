''' <summary>
''' Expands a contract's Availability rows into the dates it is booked, in row order with duplicates
''' kept; no rows gives an empty list.
''' </summary>
Public Class BookedDays
    Private sqlAssigned As String = "Select StartDate, EndDate, AllocatedTo From Availability where ContractId='{0}'"


    Public Function GetAssignedDays(ByVal contractId As String) As List(Of Date)
        Dim assignedDays As New List(Of Date)
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery _
            (String.Format(sqlAssigned, Replace(contractId, "'", "''")))
        If dt.Rows.Count = 0 Then Return assignedDays
        For Each dr As DataRow In dt.Rows
            ' Code 1 adds StartDate once with its time part; code 2 adds each date from StartDate
            ' to EndDate inclusive, so 3rd to 5th gives three; other codes add nothing.
            Select Case CInt(dr.Item("AllocatedTo"))
                Case 1
                    assignedDays.Add(dr.Item("StartDate"))
                Case 2
                    Dim tDate As Date = dr.Item("StartDate")
                    Do While tDate.Date <= CDate(dr.Item("EndDate")).Date
                        assignedDays.Add(tDate.Date)
                        tDate = tDate.AddDays(1)
                    Loop
            End Select

        Next
        dt.Dispose()
        Return assignedDays
    End Function

End Class
