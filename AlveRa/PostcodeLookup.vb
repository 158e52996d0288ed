' Wraps a postcode lookup web service proxy. The constructor creates the proxy only when settings
' enable the service, and sets the login name as its user agent. GetPostcodeList looks up the
' addresses for a postcode, and GetAddress fetches a single address by Id. Both pass the account
' and license from settings. Each returns Nothing when the service is off, when the call throws,
' or when the reply has rows in its Errors table. The last reply is kept so that GetErrors can
' return its Errors table afterwards.
Imports System.Data
Public Class PostcodeLookup
    Private PostcodeService As uk.co.postcodeanywhere.services.LookupUK
    Private dsResults As DataSet

    Public Sub New()
        If RSObjectModel.Application.Settings.PostcodeService Then
            PostcodeService = New uk.co.postcodeanywhere.services.LookupUK
            If PostcodeService Is Nothing Then
                RSObjectModel.Application.ShowStatus(Me, "Cannot connect to Postcode Service")
                Exit Sub
            End If
            ' set User Agent to Author
            PostcodeService.UserAgent = RSObjectModel.Application.LoginName
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing whenever the service setting was off when this object was built, because the
    ''' proxy is then never created.
    ''' </summary>
    Public Function GetPostcodeList(ByVal postcode As String) As DataSet
        If PostcodeService Is Nothing Then
            Return Nothing
        End If
        Try
            dsResults = PostcodeService.ByPostcode_DataSet(postcode,
                                                           RSObjectModel.Application.Settings.PostcodeServiceAccount, RSObjectModel.Application.Settings.PostcodeServiceLicense, "")
            ' A reply with error rows still stays in dsResults, so a caller given Nothing can call
            ' GetErrors to see why.
            If dsResults.Tables("Errors").Rows.Count > 0 Then
                Return Nothing
            Else
                Return dsResults
            End If
        Catch ex As Exception
            RSObjectModel.Application.ShowStatus(Me, "Cannot access Postcode Service")
            ' Clearing the result here makes GetErrors return Nothing rather than the Errors table
            ' of an earlier reply.
            dsResults = Nothing
            Return Nothing
        End Try
    End Function

    Public Function GetAddress(ByVal Id As String) As DataSet
        If PostcodeService Is Nothing Then
            Return Nothing
        End If
        Try
            dsResults = PostcodeService.FetchAddress_DataSet(Id,
                                                             uk.co.postcodeanywhere.services.enLanguage.enLanguageEnglish,
                                                             uk.co.postcodeanywhere.services.enContentType.enContentStandardAddress,
                                                             RSObjectModel.Application.Settings.PostcodeServiceAccount, RSObjectModel.Application.Settings.PostcodeServiceLicense, "")
            ' Same rule as the postcode search: error rows mean failure, and the reply is kept for
            ' GetErrors.
            If dsResults.Tables("Errors").Rows.Count > 0 Then
                Return Nothing
            Else
                Return dsResults
            End If
        Catch ex As Exception
            RSObjectModel.Application.ShowStatus(Me, "Cannot access Postcode Service")
            dsResults = Nothing
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing before any reply or after a thrown call. Otherwise it returns the last
    ''' reply's Errors table, which is empty when that call succeeded.
    ''' </summary>
    Public Function GetErrors() As DataTable
        If dsResults Is Nothing Then
            Return Nothing
        Else
            Return dsResults.Tables("Errors")
        End If
    End Function



End Class
