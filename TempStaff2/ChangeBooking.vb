' Loads one contract's Availability rows into an in-memory list when constructed, then edits the
' booking's dates, writing each change to the Availability table and to the contract's row in
' Contracts2. The list is shared state: each public method reads it, changes the matching items
' and sends SQL through the data service. RecreateAvailability rewrites all of the contract's
' Availability rows from the list. Cancelling a day trims the first or latest record, deletes a
' one-day record, or splits a record around the day. Values are put into SQL text with
' String.Format, and string values first pass through SqlText.
Imports RSObjectModel

Public Class ChangeBooking
    Dim contractId As String
    ''' <summary>
    ''' Filled in StartDate order by GetAvailability, with each item's Index set to its load
    ''' position. Items added later go to the end of the list whatever their dates, so list order
    ''' and Index order can differ.
    ''' </summary>
    Dim availabilityRecords As New List(Of Availability)
    ''' <summary>
    ''' Placeholders 0 to 6 are quoted text and 7 (AllocatedTo) is unquoted. Designator is written
    ''' as Booked and PositionsCount as 0, whatever the item holds.
    ''' </summary>
    Dim sqlInsert As String = "Insert Into Availability (AvailabilityId, Designator, ContactId, ContractId, OperativeId, CompanyId, StartDate, EndDate, AllocatedTo, PositionsCount)
                                    Values ('{0}','Booked','{1}','{2}','{3}','{4}','{5}','{6}', {7} ,0)"

    Sub New(Id As String)
        contractId = Id
        GetAvailability()
    End Sub

    ''' <summary>
    ''' Doubles each single quote, so a'b becomes a''b and stays inside one quoted SQL literal.
    ''' Nothing passes through unchanged.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    Private Sub GetAvailability()

        ' The ORDER BY makes availabilityRecords(0) the earliest record, which CancelSelectedDay
        ' and NewStartDate rely on.
        Dim sql As String = "Select AvailabilityId, ContactId, OperativeId, CompanyId, StartDate, EndDate, AllocatedTo From Availability Where ContractId='{0}' Order by StartDate "
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlText(contractId)))

        ' With no rows the list stays empty, and the methods that check Count then do nothing.
        If dt.Rows.Count > 0 Then
            Dim i As Integer = 0
            For Each dr As DataRow In dt.Rows
                Dim avail = New Availability
                With avail
                    .AvailabilityId = dr(0).ToString
                    ' Designator is fixed to Booked here, so the Select Case below takes the
                    ' Booked branch for every row.
                    .Designator = "Booked"
                    .OperativeId = dr("OperativeId").ToString
                    .StartDate = CDate(dr("StartDate"))
                    .EndDate = (CDate(dr("EndDate")))
                    ' Index counts from 0 in StartDate order; RemoveSelectedDay and MakeLastDay
                    ' depend on it.
                    .Index = i
                    Select Case .Designator
                        Case "Pending"

                        Case "Booked"
                            .ContactId = dr("ContactId").ToString
                            .ContractId = contractId
                            .CompanyId = dr("CompanyId").ToString
                            .AllocatedTo = CInt(dr("AllocatedTo"))
                    End Select
                    availabilityRecords.Add(avail)
                    i += 1
                End With
            Next
        End If
    End Sub
    Public Sub CancelSelectedDay(day As Date)
        If availabilityRecords.Count <> 0 Then
            Try
                ' Cancelling the first booked day moves the start on by one, e.g. start 3rd,
                ' cancel 3rd, new start 4th, in both Availability and Contracts2. A first record of
                ' that day only is deleted, and the contract starts with the next record.
                If availabilityRecords(0).StartDate = day Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim item As Availability = availabilityRecords(0)
                    Dim Str1 = "Update Availability Set StartDate='{0}' Where AvailabilityId ='{1}'"
                    Dim Str2 = "Update Contracts2 Set StartDate='{0}' Where ContractId='{1}'"
                    ' For example, with records 3rd–3rd and 5th–9th, cancelling the 3rd sets the
                    ' contract start to the 5th. If no record remains, Contracts2 is not updated.
                    If item.EndDate = day Then
                        DeleteAvailRecord(item.AvailabilityId)
                        availabilityRecords.Remove(item)
                        If availabilityRecords.Count <> 0 Then
                            Application.DataService.Datasave.SQLNonQuery(String.Format(Str2, availabilityRecords.Min(Function(p) p.StartDate).ToString("yyyy-MM-dd"), SqlText(contractId)))
                        End If
                    Else
                        ' The start is moved in memory first, so both updates below write the same
                        ' new date.
                        item.StartDate = item.StartDate.AddDays(1)
                        Application.DataService.Datasave.SQLNonQuery(String.Format(Str1, item.StartDate.ToString("yyyy-MM-dd"), SqlText(item.AvailabilityId)))
                        Application.DataService.Datasave.SQLNonQuery(String.Format(Str2, item.StartDate.ToString("yyyy-MM-dd"), SqlText(contractId)))
                    End If

                Else
                    ' The record with the latest start, which an in-filled day added at the end of
                    ' the list is not.
                    Dim availItem = availabilityRecords.OrderBy(Function(p) p.StartDate).Last()
                    ' For example, with records 1st–5th and 8th–12th, cancelling the 12th shortens
                    ' the second record to 8th–11th and sets the contract end to the 11th.
                    If availItem.EndDate = day Then
                        Cursor.Current = Cursors.WaitCursor
                        Dim Str1 = "Update Availability Set EndDate='{0}' Where AvailabilityId ='{1}'"
                        Dim Str2 = "Update Contracts2 Set EndDate='{0}' Where ContractId='{1}'"
                        If availItem.StartDate = day Then
                            DeleteAvailRecord(availItem.AvailabilityId)
                            availabilityRecords.Remove(availItem)
                            If availabilityRecords.Count <> 0 Then
                                ' The contract end becomes the latest EndDate still in the list.
                                ' Nothing is written if the list is now empty.
                                Application.DataService.Datasave.SQLNonQuery(String.Format(Str2, availabilityRecords.Max(Function(p) p.EndDate).ToString("yyyy-MM-dd"), SqlText(contractId)))
                            End If
                        Else
                            availItem.EndDate = availItem.EndDate.AddDays(-1)
                            Application.DataService.Datasave.SQLNonQuery(String.Format(Str1, availItem.EndDate.ToString("yyyy-MM-dd"), SqlText(availItem.AvailabilityId)))
                            Application.DataService.Datasave.SQLNonQuery(String.Format(Str2, availItem.EndDate.ToString("yyyy-MM-dd"), SqlText(contractId)))
                        End If

                    Else

                        ' Exit For below is needed, because RemoveSelectedDay can add to or remove
                        ' from the list being enumerated, and continuing the loop would then
                        ' throw.
                        For Each item As Availability In availabilityRecords
                            If day >= item.StartDate And day <= item.EndDate Then
                                'cancelling or changing end date of an intermediate date
                                'this requires splitting an availabilty record
                                If RemoveSelectedDay(day, item) Then
                                    ' Runs only after a trim or split changed the list in memory.
                                    ' The single-day case has already deleted its own row.
                                    RecreateAvailability()
                                End If
                                Exit For
                            End If
                        Next

                    End If

                End If
            Catch ex As Exception
                ' Statements sent before the error are not undone here.
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Changes item and the list in memory only. True means the caller must write the list back;
    ''' False means the record's row was already deleted.
    ''' </summary>
    Private Function RemoveSelectedDay(day As Date, ByRef item As Availability) As Boolean
        If day = item.StartDate And day = item.EndDate Then
            'single day 
            DeleteAvailRecord(item.AvailabilityId)
            availabilityRecords.Remove(item)
            Return False
        ElseIf item.StartDate = day Then
            Dim dateIncrement As Integer = 1
            item.StartDate = item.StartDate.AddDays(dateIncrement)
            Return True
        Else
            If item.EndDate = day Then
                Dim dateDecrement As Integer = -1
                item.EndDate = item.EndDate.AddDays(dateDecrement)
                Return True
            Else
                'new day
                Dim newDay As New Availability
                ' Splits the record around day. For example, record 10th–14th with the 12th
                ' cancelled keeps 10th–11th, and a new record 13th–14th with a fresh key copies
                ' its booking fields.
                newDay.AvailabilityId = Application.Factory.GetStringKey
                newDay.Designator = "Booked"
                newDay.OperativeId = item.OperativeId
                newDay.StartDate = day.AddDays(1)
                newDay.EndDate = item.EndDate
                newDay.ContactId = item.ContactId
                newDay.ContractId = contractId
                newDay.CompanyId = item.CompanyId
                newDay.AllocatedTo = item.AllocatedTo
                ' Later items move up one Index, so the new record follows item directly in Index
                ' order, which MakeLastDay uses to drop everything after a day.
                For Each rec As Availability In availabilityRecords
                    If rec.Index > item.Index Then rec.Index += 1
                Next
                newDay.Index = item.Index + 1
                availabilityRecords.Add(newDay)

                Dim dateDecrement As Integer = -1
                item.EndDate = day.AddDays(dateDecrement)
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Deletes one row. Errors are shown and not rethrown, so callers go on to change the list as
    ''' if the delete worked.
    ''' </summary>
    Private Sub DeleteAvailRecord(availId As String)
        Dim Str = "Delete From Availability Where AvailabilityId='{0}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Application.DataService.Datasave.SQLNonQuery(String.Format(Str, SqlText(availId)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every Availability row of the contract, then inserts one row per list item. A
    ''' failure after the delete is shown and leaves only the rows inserted so far.
    ''' </summary>
    Private Sub RecreateAvailability()
        Dim sql As String
        sql = "Delete From Availability Where ContractId='{0}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Application.DataService.Datasave.SQLNonQuery(String.Format(sql, SqlText(contractId)))
            For Each item As Availability In availabilityRecords
                Application.DataService.Datasave.SQLNonQuery(String.Format(sqlInsert, SqlText(item.AvailabilityId), SqlText(item.ContactId), SqlText(item.ContractId), SqlText(item.OperativeId), SqlText(item.CompanyId), item.StartDate.ToString("yyyy-MM-dd"), item.EndDate.ToString("yyyy-MM-dd"), item.AllocatedTo.ToString))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Ends the booking on day. The first record that contains day gets day as its end date in both
    ''' tables, CurrentWeekend is set to today, and every record with a greater Index is deleted.
    ''' For example, with Index 0 for 1st–7th, 1 for 8th–14th and 2 for 15th–21st, day 10th makes
    ''' record 1 end on the 10th and deletes record 2.
    ''' </summary>
    Public Sub MakeLastDay(day As Date)
        Dim sql As String
        Dim sql2 As String
        Dim currentEndWeek As Integer = -1
        sql = "Update Availability Set EndDate='{0}' Where AvailabilityId ='{1}'"
        sql2 = "Update Contracts2 Set EndDate='{0}',CurrentWeekend='{2}' Where ContractId='{1}'"
        Try
            For Each item As Availability In availabilityRecords
                If day >= item.StartDate And day <= item.EndDate Then

                    Cursor.Current = Cursors.WaitCursor
                    Application.DataService.Datasave.SQLNonQuery(String.Format(sql, day.ToString("yyyy-MM-dd"), SqlText(item.AvailabilityId)))
                    item.EndDate = day
                    currentEndWeek = item.Index
                    Application.DataService.Datasave.SQLNonQuery(String.Format(sql2, day.ToString("yyyy-MM-dd"), SqlText(contractId), Date.Today.ToString("yyyy-MM-dd")))
                    Exit For
                End If
            Next
            ' A day outside every record changes nothing.
            If currentEndWeek = -1 Then
                Exit Sub
            End If

            'delete any greater indexes
            Dim deletes As List(Of Availability) = availabilityRecords.FindAll(Function(p) p.Index > currentEndWeek)
            For Each item In deletes
                DeleteAvailRecord(item.AvailabilityId)
            Next
            availabilityRecords.RemoveAll(Function(p) p.Index > currentEndWeek)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Function GetCompanyFromAvail(ByRef avail As Availability) As String
        Return Application.DataService.DataServer.GetItem("Contracts2", avail.ContractId, "CompanyName")
    End Function

    Public Sub NewEndDate(day As Date)
        Dim sql As String
        Dim sql2 As String
        sql = "Update Availability Set EndDate='{0}' Where AvailabilityId ='{1}'"
        sql2 = "Update Contracts2 Set EndDate='{0}',CurrentWeekend='{2}' Where ContractId='{1}'"

        ' Count converts to True when it is not zero.
        If availabilityRecords.Count Then
            ' Checks against the record with the latest start, not the last list item.
            Dim avail As Availability = availabilityRecords.OrderBy(Function(p) p.StartDate).Last()
            ' A day on or before the current end goes through MakeLastDay, which also drops later
            ' records. A later day just extends the latest record.
            If day <= avail.EndDate Then
                MakeLastDay(day)
            Else
                Try
                    Cursor.Current = Cursors.WaitCursor
                    Application.DataService.Datasave.SQLNonQuery(String.Format(sql, day.ToString("yyyy-MM-dd"), SqlText(avail.AvailabilityId)))
                    Application.DataService.Datasave.SQLNonQuery(String.Format(sql2, day.ToString("yyyy-MM-dd"), SqlText(contractId), Date.Today.ToString("yyyy-MM-dd")))
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            End If
        End If
    End Sub
    Public Sub NewStartDate(day As Date)
        If availabilityRecords.Count <> 0 Then
            ' Works on the earliest record, because GetAvailability loads records in StartDate
            ' order.
            Dim avail As Availability = availabilityRecords(0)
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim Str1 = "Update Availability Set StartDate='{0}' Where AvailabilityId ='{1}'"
                Dim Str2 = "Update Contracts2 Set StartDate='{0}' Where ContractId='{1}'"
                Application.DataService.Datasave.SQLNonQuery(String.Format(Str1, day.ToString("yyyy-MM-dd"), SqlText(avail.AvailabilityId)))
                Application.DataService.Datasave.SQLNonQuery(String.Format(Str2, day.ToString("yyyy-MM-dd"), SqlText(contractId)))
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub
    Public Sub InFillDate(day As Date)
        ' The new one-day record takes its booking fields from the last list item with this
        ' contract's id.
        Dim avail As Availability = availabilityRecords.FindLast(Function(p) p.ContractId = contractId)
        Dim newDay As New Availability
        newDay.AvailabilityId = Application.Factory.GetStringKey
        newDay.Designator = "Booked"
        newDay.OperativeId = avail.OperativeId
        newDay.StartDate = day
        newDay.EndDate = day
        newDay.ContactId = avail.ContactId
        newDay.ContractId = contractId
        newDay.CompanyId = avail.CompanyId
        newDay.AllocatedTo = avail.AllocatedTo
        newDay.PositionsCount = avail.PositionsCount
        ' Added at the end of the list. RecreateAvailability then writes every item, this one
        ' included, back to the table.
        availabilityRecords.Add(newDay)
        RecreateAvailability()
    End Sub
End Class
