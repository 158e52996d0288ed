''' <summary>
''' Copies GDPR details from the RRdata service and settings tables into an EmailItem. The ByRef
''' constructor keeps the caller's item and runs GetCredentials at once, so that item is updated in
''' place. GetCredentials needs a ServiceType=0 service row and a settings row with Id 176. Without
''' either, it sets GotGDPRCredentials to False and returns Nothing, possibly after SiteCode and
''' CompanyName were already written. The Id 178 domain and the Id 186 unsubscribe URL are optional,
''' and the URL falls back to "". Only the first matching row is used.
''' </summary>
Public Class GetGDPRCredentials
    Private emailItem1 As EmailItem

    Public Sub New()
        emailItem1 = New EmailItem
    End Sub
    Public Sub New(ByRef item As EmailItem)
        emailItem1 = item
        GetCredentials()
    End Sub

    Public Function GetCredentials() As EmailItem

        'check services table for Personal details.
        Dim personalRows() As DataRow = RRdata.dtServices.Select("ServiceType=0")
        If personalRows.Length > 0 Then
            emailItem1.SiteCode = personalRows(0)("SiteCode").ToString
            emailItem1.CompanyName = personalRows(0)("ItemValue1").ToString
        Else
            emailItem1.GotGDPRCredentials = False
            Return Nothing
        End If

        'check for gdpr domain in settings.
        Dim domainRows() As DataRow = RRdata.dtSettings.Select("Id=178")
        If domainRows.Length > 0 Then
            emailItem1.Domain = domainRows(0)("StrValue2").ToString
        End If

        'get the accept/decline url's.
        Dim gdprRows() As DataRow = RRdata.dtSettings.Select("Id=176")
        If gdprRows.Length > 0 Then
            emailItem1.AcceptUrl = CStr(gdprRows(0)("StrValue1"))
            emailItem1.DeclineUrl = CStr(gdprRows(0)("StrValue2"))
        Else
            emailItem1.GotGDPRCredentials = False
            Return Nothing
        End If

        Dim permanentUnsubscribe() As DataRow = RRdata.dtSettings.Select("Id=186")
        If permanentUnsubscribe.Length > 0 Then
            emailItem1.UnsubscribeUrl = CStr(permanentUnsubscribe(0)("StrValue1"))
        Else
            'for backward compatibility's sake.
            emailItem1.UnsubscribeUrl = ""
        End If

        emailItem1.GotGDPRCredentials = True
        Return emailItem1

    End Function

End Class
