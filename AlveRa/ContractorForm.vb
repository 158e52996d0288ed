''' <summary>
''' A contractor's record (settings row 257): the contact window of a candidate with the
''' contractor's documents as a further tab. DisplayForm makes it with the contact id before its
''' document is active, so the contact is loaded here and the window opens on Load.
''' </summary>
Public Class ContractorForm
    Inherits Contact2

    Public Sub New(ByVal Id As String)
        MyBase.New(ContractorData(Id))
    End Sub

    Private Shared Function ContractorData(ByVal Id As String) As BusinessComponent
        Dim data As New BusinessComponent
        data.GetContactData(Id)
        data.ActiveContact = Id
        data.contactType = 2
        Return data
    End Function

    Protected Overrides Sub SetTabs()
        MyBase.SetTabs()
        AddTab("Documents", New ContractorAttachments())
    End Sub
End Class
