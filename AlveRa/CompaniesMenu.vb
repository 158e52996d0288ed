''' <summary>
''' The companies page opened from the side menu (see ClientsMenu).
''' </summary>
Public Class CompaniesMenu
    Inherits ClientsMenu

    Protected Overrides Function Entries() As Dictionary(Of String, Action)
        Return New Dictionary(Of String, Action) From {
            {"New Company", Sub() RRdata.DisplayForms.ShowForm(GetType(Company2), "New Company", "")},
            {"Company Lists", Sub() RRdata.DisplayForms.ShowForm(GetType(CompanyLists), "Company Lists")},
            {"Sales QL", Sub() RRdata.DisplayForms.ShowForm(GetType(ImportSalesQL), "Sales QL")}}
    End Function
End Class
