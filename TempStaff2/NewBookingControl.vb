''' <summary>
''' A control that holds an operatives collection and an availability query template. IsBlacklisted
''' looks up a contact/company pair in Blacklists and returns True when any row comes back. It
''' returns False for a null or empty result. The table is disposed in Finally, and errors are
''' rethrown.
''' </summary>
Public Class NewBookingControl

    Private Operatives As New OperativesCollection
    Private dtAvailability As DataTable

    Private Id As String

    Private nullDate As Date = Date.Parse("2000-01-01")
    Private existingBookedCompany As String = ""
    ''' <summary>
    ''' {0} is an operative id and {1} is a date string. StartDate is compared with the end of that
    ''' day. An EndDate that is null or equal to the 2000-01-01 sentinel counts as open-ended.
    ''' </summary>
    Private getAvailability As String = "Select * From Availability Where (OperativeId = '{0}') AND (StartDate <= '{1}T23:59:59') AND (EndDate = '2000-01-01' OR EndDate is Null OR EndDate >= '{1}')"

    ReadOnly Property ExistingBooking As String
        Get
            Return existingBookedCompany
        End Get
    End Property


    Public Sub CloseDown()

        Operatives = Nothing

    End Sub


    Public Function IsBlacklisted(contactId As String, companyId As String) As Boolean

        Dim dtResult As DataTable = Nothing

        Try
            Dim sql As String = "Select * From Blacklists where ContactId = '{0}' AND CompanyId = '{1}'"

            dtResult = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, Replace(contactId, "'", "''"), Replace(companyId, "'", "''")))
            If dtResult Is Nothing Then
                Return False
            End If

            If dtResult.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw

        Finally
            If dtResult IsNot Nothing Then
                dtResult.Dispose()
            End If
        End Try

    End Function

End Class
