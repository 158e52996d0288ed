''' <summary>
''' Holds a contact built either from a name and company or from an email, and compares its company
''' against a given name. Email is lowercased and trimmed, so em must not be Nothing.
''' </summary>
Public Class SalesQLContact


    Public Sub New(ByVal [first] As String, last As String, ByVal comp As String, ByVal Id As String)
        Me.FirstName = [first]
        Me.LastName = last
        Me.Company = comp
        Me.ContactId = Id
    End Sub
    Public Sub New(ByVal Id As String, ByVal em As String)
        Me.ContactId = Id
        Me.Email = em.ToLower.Trim
    End Sub

    Public Property FirstName As String
    Public Property LastName As String
    Public Property Company As String
    Public Property ContactId As String
    Public Property Email As String

    ''' <summary>
    ''' Returns true only if company names match
    ''' </summary>
    ''' <param name="comp"></param>
    ''' <param name="useContains"></param>
    Public Function CheckCompany(ByVal comp As String, ByVal useContains As Boolean) As Boolean
        If String.IsNullOrEmpty(Me.Company) Then Return False
        ' Exact and prefix tests ignore case and outer spaces, so Company " Acme Ltd" matches comp
        ' "acme"; comp must not be Nothing.
        If String.Equals(Me.Company.ToLower.Trim, comp.ToLower.Trim) Then Return True
        If Me.Company.ToLower.Trim.StartsWith(comp.ToLower.Trim) Then Return True
        If useContains Then
            ' This test is case-sensitive and untrimmed, so "Ltd" matches "Acme Ltd" but "ltd"
            ' does not.
            If Me.Company.Contains(comp) Then Return True
        End If

        Return False
    End Function


End Class
