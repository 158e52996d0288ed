''' <summary>
''' Holds the fields of one job posting as get/set properties, each backed by a private field whose
''' name ends in "1". Apart from industry_id, every property passes its value straight through
''' without checks or changes. A new instance already has an open date of its creation day and a
''' close date sixty days later, both as yyyy-MM-dd text. It also starts with an empty
''' specialization list, an empty short description and an experience of "4". Numbers start at 0 and
''' the other text fields at Nothing until a caller sets them.
''' </summary>
Public Class JobSiteData
    Private title1 As String
    ''' <summary>
    ''' Evaluated once when the instance is constructed, so the date is fixed at creation, not when
    ''' it is read.
    ''' </summary>
    Private open_at1 As String = DateTime.Today.ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Counts calendar days, so month ends roll over: from the 20th of a 30-day month followed by a
    ''' 31-day month, 10 days finish the first month and 31 the second, leaving 19, so it closes on
    ''' the 19th two months later.
    ''' </summary>
    Private close_at1 As String = DateTime.Today.AddDays(60).ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Text field behind the Integer property industry_id, so the number is stored as its decimal
    ''' text.
    ''' </summary>
    Private industry1 As String
    ''' <summary>
    ''' Starts as an empty list so callers can add ids without assigning the property first.
    ''' </summary>
    Private specialization1 As List(Of Integer) = New List(Of Integer)
    Private city1 As Integer
    Private language1 As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike the other text fields.
    ''' </summary>
    Private short_company_description1 As String = ""
    Private job_description1 As String
    Private responsibilities1 As String
    Private requirements1 As String
    Private employment_type1 As Integer
    ''' <summary>
    ''' Together with salary_before1 this gives the lower and upper bounds; the two are not
    ''' compared, and both are 0 until set.
    ''' </summary>
    Private salary_from1 As Integer
    Private salary_before1 As Integer
    Private contact_email1 As String
    Private contact_name1 As String
    Private contact_phone1 As String
    Private condition1 As String
    Private status1 As String
    ''' <summary>
    ''' Experience is kept as text, not a number, and stays "4" unless a caller sets it.
    ''' </summary>
    Private experience1 As String = "4"

    Public Property title As String
        Get
            Return Me.title1

        End Get
        Set(value As String)
            Me.title1 = value

        End Set
    End Property

    Public Property job_description As String
        Get
            Return Me.job_description1

        End Get
        Set(value As String)
            Me.job_description1 = value

        End Set
    End Property

    ''' <summary>
    ''' Exposes employment_type1 under a name ending in _cd; the code starts at 0.
    ''' </summary>
    Public Property employment_type_cd As Integer
        Get
            Return employment_type1

        End Get
        Set(value As Integer)

            employment_type1 = value
        End Set
    End Property

    Public Property industry_id As Integer
        Get
            ' Converts the stored text back, so a value set as 12 is held as "12" and read back as
            ' 12.
            Return CInt(Me.industry1)
        End Get
        Set(value As Integer)
            ' The Integer becomes its text form through implicit conversion on assignment.
            Me.industry1 = value
        End Set
    End Property

    Public Property specialization_ids As List(Of Integer)
        Get
            ' Returns the same list object, so a caller's changes to it change this instance.
            Return specialization1
        End Get
        Set(value As List(Of Integer))
            ' Keeps the caller's list reference without copying it, replacing the initial empty
            ' list.
            specialization1 = value
        End Set
    End Property
    Public Property salary_from As Integer
        Get
            Return salary_from1

        End Get
        Set(value As Integer)
            salary_from1 = value
        End Set
    End Property

    Public Property salary_before As Integer
        Get
            Return salary_before1

        End Get
        Set(value As Integer)
            salary_before1 = value
        End Set
    End Property

    Public Property open_at As String
        Get
            Return Me.open_at1

        End Get
        Set(value As String)
            Me.open_at1 = value
        End Set
    End Property

    Public Property close_at As String
        Get
            Return Me.close_at1

        End Get
        Set(value As String)
            Me.close_at1 = value

        End Set
    End Property

    Public Property city_id As Integer
        Get
            Return city1
        End Get
        Set(value As Integer)
            city1 = value
        End Set
    End Property

    Public Property language_id As Integer
        Get
            Return language1
        End Get
        Set(value As Integer)
            language1 = value

        End Set
    End Property
    Public Property responsibilities As String
        Get
            Return responsibilities1

        End Get
        Set(value As String)
            responsibilities1 = value

        End Set
    End Property
    Public Property requirements As String
        Get
            Return requirements1

        End Get
        Set(value As String)
            requirements1 = value

        End Set
    End Property
    Public Property contact_email As String
        Get
            Return contact_email1

        End Get
        Set(value As String)
            contact_email1 = value

        End Set
    End Property
    Public Property contact_name As String
        Get
            Return contact_name1

        End Get
        Set(value As String)
            contact_name1 = value
        End Set
    End Property
    Public Property contact_phone As String
        Get
            Return contact_phone1

        End Get
        Set(value As String)
            contact_phone1 = value

        End Set
    End Property
    Public Property short_company_description As String
        Get
            Return short_company_description1

        End Get
        Set(value As String)
            short_company_description1 = value
        End Set
    End Property

    Public Property condition As String
        Get
            Return condition1

        End Get
        Set(value As String)
            condition1 = value

        End Set
    End Property
    Public Property status As String
        Get
            Return status1

        End Get
        Set(value As String)
            status1 = value

        End Set
    End Property

    Public Property experience As String
        Get
            Return experience1

        End Get
        Set(value As String)
            experience1 = value

        End Set
    End Property

End Class
