' Members ListCandidates3 names: OfficeObjectType as the log and list item type (0 contact,
' 1 vacancy), Activity as the log icon (5 interview, as ClientListForm logs the same deletion), and
' the recipient of an interview e-mail (1 client, 2 candidate) as ClientListForm keeps it.
Partial Public Class ListCandidates3

    Private interviewEmailRecipient As Integer

    Private Enum OfficeObjectType
        Contact = 0
        Vacancy = 1
    End Enum

    Private Enum Activity
        Update = 5
    End Enum

End Class
