''' <summary>
''' More details of the open contact: its further numbers and addresses, edited in the window's
''' data object and saved with the window.
''' </summary>
Public Class ContactMore
    Inherits ContactEdit

    Public Sub New(ByVal Id As String)
        MyBase.New(CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent))
        Text = "More Details"
        Row = DataSource.FindContact(Id)
        ShowFields("Email2", "WorkTel", "DirectTel", "MobileTel", "HomeTel", "Fax", "WebSite", "VoIPReference", "Username3")
    End Sub
End Class
