''' <summary>
''' Holds an operative's identity, contact and status details along with their contracts, new
''' week-view contracts and personal days.
''' </summary>
Public Class Operative

    Public OperativeId As String
    Public DisplayName As String
    Public JobTitle As String
    Public Location As String
    Public Contracts As ContractsCollection = Nothing
    Public NewContracts As List(Of WeekViewObj)
    Public Personal As DaysCollection = Nothing
    Public Status As String
    Public MobileTel As String
    Public Username As String

    ''' <summary>
    ''' The constructor creates all three collections, so they start empty rather than Nothing.
    ''' </summary>
    Public Sub New()
        Contracts = New ContractsCollection
        Personal = New DaysCollection
        NewContracts = New List(Of WeekViewObj)
    End Sub
End Class
