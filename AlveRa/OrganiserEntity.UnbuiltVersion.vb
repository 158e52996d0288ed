''' <summary>
''' One organiser card: contact details, the text shown on the card (Header, Line1 to Line3, Banner)
''' and the board column in ItemEvent, all filled by OrganiserModel. Its OrgEvent lists the same
''' members in the same order as OrganiserModel.OrgEvent, so values passed between the two keep
''' their member.
''' </summary>
Public Class OrganiserEntity

    Private Items As String() = {
        "Available",
        "Placed",
        "Placed Ended"
    }

    Public Enum OrgEvent
        Finishing
        Onboarding
        Available
        PlacedNotStarted
        UnAssigned
    End Enum

    Property CandidateName As String
    Property LastName As String
    Property FirstName As String
    Property ContactId As String
    Property Descriptor As Integer
    Property MobileTel As String
    Property Company As String
    Property Position As String

    Property Header As String
    Property Line1 As String
    Property Line2 As String
    Property Line3 As String
    Property Banner As String
    Property ItemEvent As OrgEvent                          ' Custom user property related to Status (as specified in Candidate Status setup)
    Property Status As String
End Class
