' Tracks which steps of sending a job succeeded. Each step has a Boolean flag that starts false,
' and free text builds up in a single message log.
Imports Newtonsoft.Json
Imports System.Text
Public Class TSPLogger
    ''' <summary>
    ''' Backing buffer for Message, kept so that writes accumulate instead of overwriting.
    ''' </summary>
    Private message1 As New StringBuilder

    Public Property Login As Boolean = False
    Public Property IsCommissionSplit As Boolean = False
    Public Property ClientCompanyOnTSP As Boolean = False
    Public Property ClientCompanyCreated As Boolean = False
    Public Property ApproverOnTSP As Boolean = False
    Public Property ApproverCreated As Boolean = False
    Public Property FinanceManagerFound As Boolean = False
    Public Property ConsultantOnTSP As Boolean = False
    Public Property OperativeOnTSP As Boolean = False
    Public Property SharedCommissionConsultantOnTSP As Boolean = False
    Public Property RateAppliedOrCreatedOnTSP As Boolean = False
    Public Property JobCreated As Boolean = False

    ''' <summary>
    ''' The setter appends the value plus a newline rather than replacing the text. Assigning "a"
    ''' then "b" reads back as two lines, "a" and "b".
    ''' </summary>
    Public Property Message As String
    Get
            Return message1.ToString
    End Get
    Set(value As String)
            message1.Append(value & Environment.NewLine)
    End Set
    End Property
End Class
