''' <summary>
''' Holds one applicant's contact, client, job and tracker-stage details as plain auto-properties
''' with no logic or validation.
''' </summary>
Public Class Applicant

    ''' <summary>
    ''' The values run from 0 to 4. TrackerEvent defaults to Candidate (0) when it is never set.
    ''' </summary>
    Public Enum APPEvent
        ''' <summary>
        ''' The numeric values rise in the listed order, so integer comparison ranks stages in this
        ''' sequence.
        ''' </summary>
        Candidate = 0
        CVSent = 1
        Longlisted = 2
        Shortlisted = 3
        Interviews = 4
    End Enum
    Public Property ContactId As String
    Public Property Header As String
    Public Property Line1 As String
    Public Property Line2 As String
    Public Property Line3 As String
    ''' <summary>
    ''' Date is a value type, so an unset EventDate holds Date.MinValue rather than Nothing.
    ''' </summary>
    Public Property EventDate As Date
    Public Property Footer As String
    Public Property Company As String
    Public Property CompanyId As String
    Public Property ClientId As String
    Public Property ClientName As String
    Public Property ApplicantName As String
    Public Property ClientEmail As String
    Public Property ApplicantEmail As String
    Public Property Descriptor As Integer
    Public Property JobNumber As String
    Public Property Position As String
    Public Property InterviewId As String
    Public Property TrackerEvent As APPEvent
    Public Property Banner As String
    ''' <summary>
    ''' Declared as Object, so it accepts any value and readers must cast it back.
    ''' </summary>
    Public Property Tag As Object
End Class
