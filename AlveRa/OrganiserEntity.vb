''' <summary>
''' Plain data holder with no validation or logic; unset String properties stay Nothing and unset
''' Date properties stay Date.MinValue.
''' </summary>
Public Class OrganiserEntity
    Public Property ContactId As String
    Public Property Descriptor As Integer
    Public Property Header As String
    Public Property Line1 As String
    Public Property Line2 As String
    Public Property Line3 As String
    Public Property CandidateName As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property MobileTel As String
    Public Property Company As String
    Public Property Position As String
    Public Property StartDate As Date
    Public Property ContractId As String
    Public Property EventDate As Date
    Public Property Footer As String
    Public Property Banner As String
    ''' <summary>
    ''' Typed as Object, so it accepts any value and readers must cast it back.
    ''' </summary>
    Public Property Tag As Object
    Public Property Status As String
    ''' <summary>
    ''' Each member has an explicit value, so a stored number from 0 to 4 keeps meaning the same
    ''' member even if the members are reordered.
    ''' </summary>
    Public Enum OrgEvent
        Finishing = 0
        Onboarding = 1
        Available = 2
        PlacedNotStarted = 3
        UnAssigned = 4
    End Enum
    ''' <summary>
    ''' If never assigned, this reads as Finishing, because that member's value is 0.
    ''' </summary>
    Public Property ItemEvent As OrgEvent
End Class
