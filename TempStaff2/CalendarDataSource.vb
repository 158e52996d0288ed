''' <summary>
''' Builds calendar data for one operative from two database tables. GetCalendarData is the entry
''' point: it loads availability rows, then looks up contract details for the booked rows, then
''' fills in contact ids that are missing. The order matters because the contract lookup reads the
''' loaded availability, and the contact fill-in reads the loaded contracts. Contracts stay in the
''' list between calls, so a contract loaded once is not queried again. CalendarContract holds one
''' contract's details, and CalendarDayDetails holds one day's entry.
''' </summary>
Public Class CalendarContract

    Sub New(con As String)

        ContractId = con

    End Sub
    Public Property ContractId As String

    Public Property CompanyId As String

    Public Property CompanyName As String

    Public Property PendingContractId As String

    Public Property WorkMon() As Boolean

    Public Property WorkTue() As Boolean

    Public Property WorkWed() As Boolean

    Public Property WorkThu() As Boolean

    Public Property WorkFri() As Boolean

    Public Property WorkSat As Boolean

    Public Property WorkSun As Boolean

    Public Property ClientId As String

    Public Property Shift() As String

    Public Property Role() As String

End Class

''' <summary>
''' Keeps the last operative's availability records and every contract loaded so far, and exposes
''' both lists by reference, so callers see later changes.
''' </summary>
Public Class CalendarDataSource
    Private operativeId As String
    Private calendarStartDate As Date
    Private calendarEndDate As Date
    Private ReadOnly availabilityRecords As New List(Of Availability)
    Private ReadOnly Contracts As New List(Of CalendarContract)

    Public ReadOnly Property AvailabilityItems As List(Of Availability)
        Get
            Return availabilityRecords
        End Get
    End Property

    Public ReadOnly Property ContractItems As List(Of CalendarContract)
        Get
            Return Contracts
        End Get
    End Property

    Public ReadOnly Property OpId() As String

        Get
            Return operativeId
        End Get

    End Property

    ''' <summary>
    ''' Availability is cleared on each call, but Contracts is not. Contracts are only queried when
    ''' at least one record is marked exactly "Booked".
    ''' </summary>
    Public Sub GetCalendarData(st As Date, en As Date, operId As String)
        operativeId = operId
        calendarStartDate = st
        calendarEndDate = en
        availabilityRecords.Clear()

        GetAvailability()
        Dim bookedItems = AvailabilityItems.FindAll(Function(p) p.Designator = "Booked")
        If bookedItems.Count > 0 Then GetContracts(bookedItems)
        VerifyData()
    End Sub

    Private Sub GetAvailability()

        ' Returns rows whose EndDate equals the literal '2000-01-01' or falls on or after 30 days
        ' before the start date, sorted by StartDate. Quotes in the operative id are doubled so
        ' the id stays inside its string literal.
        Dim availabilityData As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select * From Availability Where (OperativeId ='{0}') AND (EndDate = '2000-01-01T00:00:00' OR EndDate >= '{1}T00:00:00') Order By StartDate", Replace(operativeId, "'", "''"), calendarStartDate.AddDays(-30).ToString("yyyy-MM-dd")))
        If availabilityData.Rows.Count > 0 Then
            For Each avail As DataRow In availabilityData.Rows
                Dim availItem As New Availability
                With availItem
                    ' The first column is read by position as the id; the other columns are read
                    ' by name.
                    .AvailabilityId = avail.Item(0).ToString
                    .Designator = avail.Item("Designator").ToString
                    .OperativeId = avail.Item("OperativeId").ToString
                    .StartDate = avail.Item("StartDate")
                    .EndDate = avail.Item("EndDate")

                    Select Case .Designator
                        Case "Pending"
                            ' Continue For jumps past the Add below, so Pending rows never enter
                            ' the list.
                            Continue For
                        Case "Booked"
                            .ContactId = avail.Item("ContactId").ToString
                            .ContractId = avail.Item("ContractId").ToString
                            .CompanyId = avail.Item("CompanyId").ToString
                            .AllocatedTo = avail.Item("AllocatedTo")
                            ' When PositionsCount is null, it is derived from AllocatedTo: a value
                            ' of 3 gives 1, and a value of 2 gives 0.
                            If avail.IsNull("PositionsCount") Then
                                If .AllocatedTo > 2 Then
                                    .PositionsCount = 1
                                Else
                                    .PositionsCount = 0
                                End If
                            Else
                                .PositionsCount = avail.Item("PositionsCount")
                            End If

                    End Select
                    ' Every designator other than Pending is added, but only Booked rows get the
                    ' contract and contact fields.
                    availabilityRecords.Add(availItem)

                End With
            Next
        End If

        availabilityData.Dispose()
    End Sub

    ''' <summary>
    ''' Runs one query per contract id not yet in Contracts. When a contract returns several rows,
    ''' only the first is used. A contract that returns no rows is not added, so it is queried again
    ''' for each later booking that names it.
    ''' </summary>
    Private Sub GetContracts(bookedItems As List(Of Availability))
        Dim commandString As String = "Select CompanyName, Description, Shift,CompanyId, ClientId, VacancyId, ClientAccount, WorkMon, WorkTue, WorkWed, WorkThu, WorkFri, WorkSat, WorkSun From Contracts2 Where ContractId = '{0}' "
        Dim contractData As DataTable = Nothing

        For Each bI As Availability In bookedItems
            ' This check also skips repeats within the same list, because each new contract is
            ' added before the next item is checked.
            If Contracts.Find(Function(p) p.ContractId = bI.ContractId) Is Nothing Then

                contractData = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(commandString, Replace(bI.ContractId, "'", "''")))
                If contractData IsNot Nothing Then
                    ' A nonzero row count converts to True, so any result with at least one row is
                    ' used.
                    If contractData.Rows.Count Then
                        Dim newData As New CalendarContract(bI.ContractId)
                        newData.CompanyId = contractData.Rows(0)("CompanyId").ToString
                        newData.CompanyName = contractData.Rows(0)("CompanyName").ToString
                        newData.ClientId = contractData.Rows(0)("ClientId").ToString
                        ' PendingContractId is filled from the ClientAccount column.
                        newData.PendingContractId = contractData.Rows(0)("ClientAccount").ToString
                        newData.Shift = contractData.Rows(0)("Shift").ToString
                        newData.Role = contractData.Rows(0)("Description").ToString

                        ' A null day flag is treated as not working; non-null values are converted
                        ' to Boolean.
                        If contractData.Rows(0).IsNull("WorkMon") Then
                            newData.WorkMon = False
                        Else
                            newData.WorkMon = contractData.Rows(0).Item("WorkMon")
                        End If
                        If contractData.Rows(0).IsNull("WorkTue") Then
                            newData.WorkTue = False
                        Else
                            newData.WorkTue = contractData.Rows(0).Item("WorkTue")
                        End If
                        If contractData.Rows(0).IsNull("WorkWed") Then
                            newData.WorkWed = False
                        Else
                            newData.WorkWed = contractData.Rows(0).Item("WorkWed")
                        End If
                        If contractData.Rows(0).IsNull("WorkThu") Then
                            newData.WorkThu = False
                        Else
                            newData.WorkThu = contractData.Rows(0).Item("WorkThu")
                        End If
                        If contractData.Rows(0).IsNull("WorkFri") Then
                            newData.WorkFri = False
                        Else
                            newData.WorkFri = contractData.Rows(0).Item("WorkFri")
                        End If
                        If contractData.Rows(0).IsNull("WorkSat") Then
                            newData.WorkSat = False
                        Else
                            newData.WorkSat = contractData.Rows(0).Item("WorkSat")
                        End If
                        If contractData.Rows(0).IsNull("WorkSun") Then
                            newData.WorkSun = False
                        Else
                            newData.WorkSun = contractData.Rows(0).Item("WorkSun")
                        End If

                        Contracts.Add(newData)
                    End If
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Selects records whose ContactId is empty or equal to their own OperativeId, and replaces
    ''' that ContactId with the ClientId of the matching loaded contract. Records with no matching
    ''' contract keep their value.
    ''' </summary>
    Private Sub VerifyData()
        ' Or evaluates both comparisons; in Visual Basic, an unset string also compares equal to
        ' "".
        Dim recordsWithoutClient = availabilityRecords.FindAll(Function(p) p.ContactId = "" Or p.ContactId = p.OperativeId)
        If recordsWithoutClient.Count > 0 Then
            Dim calendarContract As CalendarContract
            For Each record In recordsWithoutClient

                calendarContract = Contracts.Find(Function(p) p.ContractId = record.ContractId)
                If calendarContract IsNot Nothing Then
                    ' The record is found again by AvailabilityId in the main list, and the first
                    ' match is the one updated.
                    availabilityRecords.Find(Function(p) p.AvailabilityId = record.AvailabilityId).ContactId = calendarContract.ClientId
                End If

            Next
        End If
    End Sub

End Class

''' <summary>
''' Holds one calendar day's entry. The constructor fills the date, designator, company name and
''' availability id, which are read-only afterwards. It sets ContractId and CompanyId to empty
''' strings and WorkSat and WorkSun to False, while Shift and Role stay unset until assigned.
''' </summary>
Public Class CalendarDayDetails
    Public Sub New(dt As Date, desig As String, company As String, availId As String)
        DayDate = dt
        Designator = desig
        CompanyName = company
        AvailabilityId = availId

        ContractId = ""
        CompanyId = ""
        WorkSat = False
        WorkSun = False
    End Sub

    Public ReadOnly Property DayDate As Date

    Public ReadOnly Property Designator As String

    Public ReadOnly Property CompanyName As String

    Public ReadOnly Property AvailabilityId As String

    Public Property ContractId As String

    Public Property CompanyId As String

    Public Property WorkMon As Boolean

    Public Property WorkTue As Boolean

    Public Property WorkWed As Boolean

    Public Property WorkThu As Boolean

    Public Property WorkFri As Boolean

    Public Property WorkSat As Boolean

    Public Property WorkSun As Boolean

    Public Property Shift As String

    Public Property Role As String

End Class
