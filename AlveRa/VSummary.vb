''' <summary>
''' Carries one row of the open-vacancies report: fields read from a Vacancies row plus three counts
''' that OpenVacanciesSummary computes in memory, later written out as one spreadsheet row. Each
''' property just stores and returns its own private field, with no checks.
''' </summary>
Public Class VSummary

    Private jobnumber1 As String
    ''' <summary>
    ''' Comes from the Vacancies row. It is the key matched in the CV and interview filters, and it
    ''' appears in the last column as RS Reference.
    ''' </summary>
    Public Property JobNumber() As String
        Get
            Return jobnumber1
        End Get
        Set(ByVal Value As String)
            jobnumber1 = Value
        End Set
    End Property
    Private company1 As String
    Public Property Company() As String

        Get
            Return company1
        End Get
        Set(ByVal Value As String)
            company1 = Value
        End Set
    End Property
    Private position1 As String
    Public Property Position() As String

        Get
            Return position1
        End Get
        Set(ByVal Value As String)
            position1 = Value
        End Set
    End Property
    Private username21 As String
    ''' <summary>
    ''' Filled from the Username2 column and shown under Consultant2, while Username goes under
    ''' Consultant.
    ''' </summary>
    Public Property Username2() As String

        Get
            Return username21
        End Get
        Set(ByVal Value As String)
            username21 = Value
        End Set
    End Property
    Private username1 As String
    Public Property Username() As String

        Get
            Return username1
        End Get
        Set(ByVal Value As String)
            username1 = Value
        End Set
    End Property
    Private regdate1 As Date
    ''' <summary>
    ''' Parsed from RegDate with CDate and written back out as text in day, abbreviated month and
    ''' four-digit year form.
    ''' </summary>
    Public Property RegDate() As Date

        Get
            Return regdate1
        End Get
        Set(ByVal Value As Date)
            regdate1 = Value
        End Set
    End Property
    Private cvsSent1 As Integer
    ''' <summary>
    ''' Counts the candidate-list rows for this job with CVSent true. It cannot exceed
    ''' ShortlistCount, which counts the same rows without that condition.
    ''' </summary>
    Public Property CVsSent() As Integer

        Get
            Return cvsSent1
        End Get
        Set(ByVal Value As Integer)
            cvsSent1 = Value
        End Set
    End Property
    Private interviews1 As Integer
    ''' <summary>
    ''' Counts the Interviews rows whose VacancyId equals JobNumber.
    ''' </summary>
    Public Property Interviews() As Integer

        Get
            Return interviews1
        End Get
        Set(ByVal Value As Integer)
            interviews1 = Value
        End Set
    End Property
    Private shortListCount1 As Integer
    Public Property ShortlistCount() As Integer

        Get
            Return shortListCount1
        End Get
        Set(ByVal Value As Integer)
            shortListCount1 = Value
        End Set
    End Property
    Private currency1 As String
    ''' <summary>
    ''' Filled from the Currency2 column.
    ''' </summary>
    Public Property Currency() As String

        Get
            Return currency1
        End Get
        Set(ByVal Value As String)
            currency1 = Value
        End Set
    End Property
    Private feeAmount1 As Decimal
    ''' <summary>
    ''' This is filled from the PaymentTerms column and is 0 when that column is null or not a
    ''' number. It is written with two decimals.
    ''' </summary>
    Public Property FeeAmount() As Decimal

        Get
            Return feeAmount1
        End Get
        Set(ByVal Value As Decimal)
            feeAmount1 = Value
        End Set
    End Property

    Private stage1 As String
    Public Property ProgressStage() As String

        Get
            Return stage1
        End Get
        Set(ByVal Value As String)
            stage1 = Value
        End Set
    End Property
    Private startDate1 As String
    Public Property StartDate() As String

        Get
            Return startDate1
        End Get
        Set(ByVal Value As String)
            startDate1 = Value
        End Set
    End Property
    Private jobStatus1 As String

    ''' <summary>
    ''' Read as text from the JobStatus column and written to column L; it is separate from the
    ''' Status=0 filter that picks open vacancies.
    ''' </summary>
    Public Property JobStatus() As String
        Get
            Return jobStatus1
        End Get
        Set(value As String)
            jobStatus1 = value
        End Set
    End Property
End Class
