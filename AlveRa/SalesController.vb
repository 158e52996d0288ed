''' <summary>
''' Holds the filter and date state for several sales list views: sector, segment, job title, user,
''' history length, period code, contact-type descriptor and a CV report date range. It raises
''' events so that handlers elsewhere do the actual list work. Most public methods only raise one
''' event. Some first write a shared field, dataPeriod, descriptor1 or currentUser1, so handlers
''' that read Period, Descriptor or CurrentUser during the event already see the new value. SetDates
''' is the one method with real logic: it turns a single chosen date into a week or month range for
''' CV reports, based on CVReportPeriod.
''' </summary>
Public Class SalesController

    Private sector1 As String = ""
    Private segment1 As String = ""
    Private jobTitle1 As String = ""
    ''' <summary>
    ''' Read once, when the controller is constructed. After that it changes only through the
    ''' CurrentUser setter or CallListUserChanged.
    ''' </summary>
    Private currentUser1 As String = RSObjectModel.Application.LoginName
    Private jobTitleFilter As Boolean = True
    Private daysHistory As Integer = 100
    Private daysOfWeek() As String = {"Sunday", "Monday", "Tuesday", "Wednesday",
                                      "Thursday", "Friday", "Saturday"}
    ''' <summary>
    ''' Indexed by month number 1 to 12, so slot 0 is padding. February is fixed at 28, so leap
    ''' years are not reflected here.
    ''' </summary>
    Private daysInMonth() As Integer = {0, 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Private startDateCVs As Date
    Private endDateCVs As Date
    Private startOfWeek As String = "Monday"
    ''' <summary>
    ''' Compared against Date.DayOfWeek in SetDates, where Sunday is 0, so 1 makes weeks start on
    ''' Monday. The startOfWeek string is not consulted there, so changing it alone does not move
    ''' the week start.
    ''' </summary>
    Private dayNo As Integer = 1
    ''' <summary>
    ''' Selects the SetDates branch: "week" or "month". Any other value makes SetDates leave the CV
    ''' dates untouched.
    ''' </summary>
    Private reportPeriod As String = "week"
    ''' <summary>
    ''' Numeric period code written by the filter methods before they raise their events: 0
    ''' Previous, 1 Today, 2 ThisWeek, 3 ThirtyDays, 4 ListAll, 5 ShowDate, 6 Overdue, 7 Prev30Days.
    ''' </summary>
    Private dataPeriod As Integer = 1
    ''' <summary>
    ''' 1 after SelectClients and 2 after SelectCandidates. It can also be set directly through
    ''' Descriptor.
    ''' </summary>
    Private descriptor1 As Integer = 1


    ''' <summary>
    ''' Each event is raised only by its matching public method below. If no handler is attached,
    ''' RaiseEvent does nothing.
    ''' </summary>
    Public Event OnShowClients()
    Public Event SaveData()
    Public Event SelectAll()

    Public Event ShowPendingCVs()
    Public Event DisplayInterviews()
    Public Event FollowUpUser(ByVal user As String)
    Public Event CallBackUser(ByVal user As String)
    Public Event MeetingsUser(ByVal user As String)
    Public Event PrintListing()
    Public Event ClearClientList()

    Public Event ShowHotList()
    Public Event ShowClientCalls()
    Public Event ShowCandidateCalls()
    Public Event EMailSelectedClients()
    Public Event ShowCVFile(ByVal filename As String)
    Public Event ClearCV(ByVal text As String)
    Public Event RefreshList()

    ' Calls Filters
    Public Event SelectedDate(ByVal day As Date)
    Public Event PreviousClicked()
    Public Event TodayClicked()
    Public Event ThisWeekClicked()
    Public Event ThirtyDaysClicked()
    Public Event ListAllClicked()
    Public Event DeleteClicked()
    Public Event ShowCallBack(ByVal Id As String)
    Public Event HistoryChanged()


    'CallBacks
    Public Event MoveToToday()
    Public Event ClearSelection()
    Public Event MoveToTop()
    Public Event MoveToBottom()
    Public Event OverdueClicked()
    Public Event ShowPrev30Days()
    Public Event UserChanged(ByVal user As String)
    Public Event ContactType(ByVal descriptor As Integer)
    Public Event OnIgnoreSelected()

    'Periodic Calls
    Public Event ClearCallCompleted()
    Public Event SetCallCompleted()
    Public Event ShowCallsToday()
    Public Event ShowWeeklyCalls()
    Public Event ShowMonthlyCalls()
    Public Event ShowQuarterlyCalls()
    Public Event ShowHalfYearlyCalls()
    Public Event ShowYearlyCalls()
    Public Event NotScheduledCalls()

    'Meetings
    Public Event PreviousMeetsClicked()
    Public Event TodayMeetsClicked()
    Public Event ThisWeekMeetsClicked()
    Public Event ThirtyDaysMeetsClicked()
    Public Event ListAllMeetsClicked()
    Public Event DeleteMeetsClicked()

    Public Property Descriptor() As Integer
        Get
            Return (descriptor1)
        End Get
        Set(ByVal Value As Integer)
            descriptor1 = Value
        End Set
    End Property

    Public Property Period() As Integer
        Get
            Return (dataPeriod)
        End Get
        Set(ByVal Value As Integer)
            dataPeriod = Value
        End Set
    End Property

    Public Property CVStartDate() As Date
        Get
            Return (startDateCVs)
        End Get
        Set(ByVal Value As Date)
            startDateCVs = Value
        End Set
    End Property

    Public Property CVEndDate() As Date
        Get
            Return (endDateCVs)
        End Get
        Set(ByVal Value As Date)
            endDateCVs = Value
        End Set
    End Property

    Public Property CVReportPeriod() As String
        Get
            Return (reportPeriod)
        End Get
        Set(ByVal Value As String)
            reportPeriod = Value
        End Set
    End Property

    ''' <summary>
    ''' History is the only property whose setter raises an event.
    ''' </summary>
    Public Property History() As Integer
        Get
            Return (daysHistory)
        End Get
        Set(ByVal Value As Integer)
            daysHistory = Value
            ' Raised after the field is stored, so handlers reading History get the new value. It
            ' fires even when the value is unchanged.
            RaiseEvent HistoryChanged()
        End Set
    End Property

    Public Property JobTitleStartsWith() As Boolean
        Get
            Return (jobTitleFilter)
        End Get
        Set(ByVal Value As Boolean)
            jobTitleFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object but backed by a String field, so whatever is assigned is converted to text when
    ''' stored.
    ''' </summary>
    Public Property CurrentUser() As Object
        Get
            Return (currentUser1)
        End Get
        Set(ByVal Value As Object)
            currentUser1 = Value
        End Set
    End Property

    Public Property Sector() As String
        Get
            Return (sector1)
        End Get
        Set(ByVal Value As String)
            sector1 = Value
        End Set
    End Property

    Public Property Segment() As String
        Get
            Return (segment1)
        End Get
        Set(ByVal Value As String)
            segment1 = Value
        End Set
    End Property

    Public Property JobTitle() As String
        Get
            Return (jobTitle1)
        End Get
        Set(ByVal Value As String)
            jobTitle1 = Value
        End Set
    End Property

    Public Sub IgnoreSelected()
        RaiseEvent OnIgnoreSelected()
    End Sub

    Public Sub NotScheduled()
        RaiseEvent NotScheduledCalls()
    End Sub

    Public Sub QuarterlyCalls()
        RaiseEvent ShowQuarterlyCalls()
    End Sub

    Public Sub HalfYearlyCalls()
        RaiseEvent ShowHalfYearlyCalls()
    End Sub

    Public Sub YearlyCalls()
        RaiseEvent ShowYearlyCalls()
    End Sub

    Public Sub CallsToday()
        RaiseEvent ShowCallsToday()
    End Sub

    Public Sub WeeklyCalls()
        RaiseEvent ShowWeeklyCalls()
    End Sub

    Public Sub MonthlyCalls()
        RaiseEvent ShowMonthlyCalls()
    End Sub

    Public Sub CallListContactsType(ByVal descrip As Integer)
        RaiseEvent ContactType(descrip)
    End Sub

    Public Sub CallListUserChanged(ByVal user As String)
        ' Stored before the event is raised, so UserChanged handlers can read CurrentUser.
        ' FollowUpUserChanged, CallBackUserChanged and MeetingsUserChanged pass the user on
        ' without storing it.
        currentUser1 = user
        RaiseEvent UserChanged(user)
    End Sub

    ''' <summary>
    ''' Fills CVStartDate and CVEndDate from one selected date and must run after CVReportPeriod is
    ''' set. In "week" mode the start walks back day by day to the dayNo weekday and the end is six
    ''' days later. For example, a Thursday walks back three days to Monday, and the range ends on
    ''' the following Sunday. The selected date's time of day is kept.
    ''' </summary>
    Public Sub SetDates(ByVal dateselected As Date)
        Select Case reportPeriod
            Case "week"
                If dayNo = dateselected.DayOfWeek Then
                    startDateCVs = dateselected
                Else
                    startDateCVs = dateselected
                    ' Ends within six steps, because one of any seven consecutive days matches
                    ' dayNo.
                    Do While startDateCVs.DayOfWeek <> dayNo
                        startDateCVs = startDateCVs.AddDays(-1)
                    Loop
                End If
                endDateCVs = startDateCVs.AddDays(6)
            Case "month"
                ' Builds text such as "1 Mar 2023" and parses it with the current culture, so the
                ' abbreviated month name must parse in that culture. Both month dates come out at
                ' midnight.
                startDateCVs = Date.Parse("1 " & dateselected.ToString("MMM") & " " & dateselected.ToString("yyyy"))
                ' The last day comes from Date.DaysInMonth, so February of a leap year gives 29,
                ' unlike the daysInMonth array.
                endDateCVs = Date.Parse(Date.DaysInMonth(dateselected.Year, dateselected.Month).ToString & " " & dateselected.ToString("MMM") & " " & dateselected.ToString("yyyy"))
        End Select
    End Sub

    Public Sub Prev30Days()
        ' Period code 7 is set before the event, so handlers see the new Period.
        dataPeriod = 7
        RaiseEvent ShowPrev30Days()
    End Sub

    Public Sub ShowDate(ByVal day As Date)
        ' Code 5 marks a single chosen day, which is passed along with the event.
        dataPeriod = 5
        RaiseEvent SelectedDate(day)
    End Sub

    Public Sub Refresh()
        RaiseEvent RefreshList()
    End Sub

    Public Sub UpArrow()
        RaiseEvent MoveToTop()
    End Sub

    Public Sub DownArrow()
        RaiseEvent MoveToBottom()
    End Sub

    Public Sub ClearCallBackSelections()
        RaiseEvent ClearSelection()
    End Sub

    Public Sub ClearCVPanel(ByVal text As String)
        RaiseEvent ClearCV(text)
    End Sub

    Public Sub ShowCV(ByVal filename As String)
        RaiseEvent ShowCVFile(filename)
    End Sub

    Public Sub EMailSelected()
        RaiseEvent EMailSelectedClients()
    End Sub

    Public Sub MoveCallBacks()
        RaiseEvent MoveToToday()
    End Sub

    Public Sub SelectCandidates()
        ' Descriptor is switched to candidates before handlers run, so Descriptor reads 2 inside
        ' ShowCandidateCalls handlers.
        descriptor1 = 2
        RaiseEvent ShowCandidateCalls()
    End Sub

    Public Sub SelectClients()
        ' Descriptor is switched to clients before handlers run, so Descriptor reads 1 inside
        ' ShowClientCalls handlers.
        descriptor1 = 1
        RaiseEvent ShowClientCalls()
    End Sub

    Public Sub GetHotList()
        RaiseEvent ShowHotList()
    End Sub

    Public Sub ShowCallBackRecord(ByVal Id As String)
        RaiseEvent ShowCallBack(Id)
    End Sub

    Public Sub ClearCallList()
        RaiseEvent ClearClientList()
    End Sub

    Public Sub DeleteMeetings()
        RaiseEvent DeleteMeetsClicked()
    End Sub

    Public Sub ShowAllMeetings()
        RaiseEvent ListAllMeetsClicked()
    End Sub

    Public Sub MeetsInThirtyDays()
        RaiseEvent ThirtyDaysMeetsClicked()
    End Sub

    Public Sub MeetsThisWeek()
        RaiseEvent ThisWeekMeetsClicked()
    End Sub

    Public Sub TodaysMeetings()
        RaiseEvent TodayMeetsClicked()
    End Sub

    Public Sub PreviousMeetings()
        RaiseEvent PreviousMeetsClicked()
    End Sub

    Public Sub Previous()
        ' The call-list filters below each store their period code first and then raise the event,
        ' so Period always matches the last filter chosen.
        dataPeriod = 0
        RaiseEvent PreviousClicked()
    End Sub

    Public Sub Overdue()
        ' Code 6, paired with OverdueClicked.
        dataPeriod = 6
        RaiseEvent OverdueClicked()
    End Sub

    Public Sub Today()
        dataPeriod = 1
        RaiseEvent TodayClicked()
    End Sub

    Public Sub ThisWeek()
        dataPeriod = 2
        RaiseEvent ThisWeekClicked()
    End Sub

    Public Sub ThirtyDays()
        dataPeriod = 3
        RaiseEvent ThirtyDaysClicked()
    End Sub

    Public Sub ListAll()
        dataPeriod = 4
        ' Code 4 lists every call, with no date limit applied by this class.
        RaiseEvent ListAllClicked()
    End Sub

    ''' <summary>
    ''' Leaves Period unchanged. Only the event is raised.
    ''' </summary>
    Public Sub DeleteItem()
        RaiseEvent DeleteClicked()
    End Sub

    Public Sub PrintList()
        RaiseEvent PrintListing()
    End Sub

    ''' <summary>
    ''' Forwards the user to FollowUpUser handlers only. CurrentUser keeps its previous value.
    ''' </summary>
    Public Sub FollowUpUserChanged(ByVal user As String)
        RaiseEvent FollowUpUser(user)
    End Sub

    Public Sub CallBackUserChanged(ByVal user As String)
        RaiseEvent CallBackUser(user)
    End Sub

    Public Sub MeetingsUserChanged(ByVal user As String)
        RaiseEvent MeetingsUser(user)
    End Sub

    Public Sub ShowClients()
        RaiseEvent OnShowClients()
    End Sub

    ''' <summary>
    ''' Only raises SaveData; any saving happens in its handlers.
    ''' </summary>
    Public Sub Save()
        RaiseEvent SaveData()
    End Sub

    Public Sub SelectAllRecords()
        RaiseEvent SelectAll()
    End Sub

    Public Sub ShowCVs()
        RaiseEvent ShowPendingCVs()
    End Sub

    ''' <summary>
    ''' Meeting and interview display methods leave dataPeriod untouched, unlike the call-list
    ''' filters.
    ''' </summary>
    Public Sub ShowInterviews()
        RaiseEvent DisplayInterviews()
    End Sub

End Class
