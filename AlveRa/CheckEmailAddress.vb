Imports System.Text.RegularExpressions

''' <summary>
''' E-mail address check used before an address is saved or mailed: one "@", no spaces, and a dot in
''' the domain part, e.g. "jo.smith@example.co.uk".
''' </summary>
Public Module CheckEmailAddress

    Public Function IsValidEmail(address As String) As Boolean
        If String.IsNullOrEmpty(address) Then Return False
        If Not RRdata.EmailAddressValidation Then Return True ' validation set Off (Admin menu): any address is taken
        Return Regex.IsMatch(address, "^[^@\s]+@[^@\s]+\.[^@\s.]+$")
    End Function

End Module
