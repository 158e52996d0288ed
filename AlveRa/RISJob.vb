''' <summary>
''' Plain string fields for one job record, plus a command and login details. Data wraps a single
''' RISJob, and RootObject pairs that Data with its own username and password, so together the three
''' classes form one nested request object.
''' </summary>
Public Class RISJob
    Public command As String
    Public username As String
    Public password As String
    Public contact_name As String = ""
    Public contact_email As String = ""
    Public contact_telephone As String = ""
    Public contact_url As String = ""
    ''' <summary>
    ''' The integer 0 is implicitly converted, so the field starts as the string "0".
    ''' </summary>
    Public days_to_advertise As String = 0
    Public application_email As String = ""
    Public job_reference As String
    Public job_title As String = ""
    Public job_type As String = ""
    ''' <summary>
    ''' Date.Today is converted to a string with the current culture when each instance is created,
    ''' so the default format varies by machine locale.
    ''' </summary>
    Public job_startdate As String = Date.Today
    Public job_description As String = ""
    Public job_location As String = ""
    Public job_sector As String = ""
    Public job_discipline As String = ""
    Public job_employertype As String = ""
    Public salary_currency As String = ""
    Public salary_from As String = ""
    Public salary_to As String = ""
    Public salary_per As String = ""
    Public country As String = ""

End Class

Public Class Data
    Public job As RISJob
End Class

''' <summary>
''' These credentials are separate from the username and password fields inside RISJob; each must be
''' set on its own.
''' </summary>
Public Class RootObject
    Public username As String
    Public password As String
    Public data As Data
End Class
