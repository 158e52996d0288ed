' CompanyPanel's constructor and the delegate types of its events. The panel works on the active
' document's data object; Company2, which creates it, is that object's parent.
Partial Public Class CompanyPanel

    Public Delegate Sub NextCompanyEventHandler(ByVal CompanyId As String)
    Public Delegate Sub ShowWebSiteEventHandler()
    Public Delegate Sub ShowDataTablesEventHandler()
    Public Delegate Sub CompanyNameEnteredEventHandler(ByVal name As String, ByVal Id As String)
    Public Delegate Sub CompanyAddressEnteredEventHandler(ByVal Id As String, ByVal companyId As String)
    Public Delegate Sub ShowMapEventHandler(ByVal postcode As String)

    Public Sub New()
        InitializeComponent()
        doc = RSObjectModel.Application.ActiveDocument
        DataSource = CType(doc.DataObject, BusinessComponent)
        dsData = DataSource.GetDataSet
        objParent = CType(DataSource.ParentObject, Company2)
        AddHandler DataSource.OnOpenCompany, AddressOf OnOpenCompany
        AddHandler DataSource.OnCompanyClicked, AddressOf OnOpenCompany
        AddHandler DataSource.OnSectorChanged, AddressOf ShowSegments
        AddHandler DataSource.OnMandatoryField, AddressOf OnMandatoryField
        AddHandler DataSource.OnShowItem, AddressOf OnShowItem
    End Sub

End Class
