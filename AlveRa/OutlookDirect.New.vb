Imports Microsoft.Office.Interop

' The constructor of OutlookDirect (OutLookdirect.vb): a new Outlook mail item addressed to the
' record's e-mail address, sent from the user's own account when Outlook has it; its sending is
' logged (CreateLog) and its window's closing releases Outlook (CloseOutlook).
Partial Public Class OutlookDirect

    Public Sub New(sender As Object, Id As String, email As String, ByRef bedo As BusinessComponent)
        Datasource = bedo
        If bedo IsNot Nothing Then dsData = bedo.GetDataSet()
        ContactId = Id
        emailAddr = email
        objOutlook = New Outlook.Application
        objItem = CType(objOutlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        If Not String.IsNullOrEmpty(email) Then objItem.Recipients.Add(email)
        SetAccount()
        ' the mail sent from its window is logged, and the window's closing lets Outlook go
        AddHandler objOutlook.ItemSend, Sub(item As Object, ByRef cancel As Boolean) CreateLog(item)
        AddHandler CType(objItem, Outlook.ItemEvents_10_Event).Close, AddressOf CloseOutlook
    End Sub

End Class
