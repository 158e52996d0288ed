''' <summary>
''' The personal panel of the Contact2020 window: the contact form (DalroNor) on the window's data
''' object, showing the window's contact once it is loaded.
''' </summary>
Public Class Contact3
    Inherits DalroNor

    Private ReadOnly contactId As String
    Private ReadOnly bedo As BusinessComponent

    Public Sub New(ByVal cnt As Contact, ByVal ds As BusinessComponent)
        MyBase.New()
        contactId = cnt.ContactId
        bedo = ds
        ' The form asks its data object's parent (the window) for its name when it loads.
        If ds.ParentObject Is Nothing Then ds.ParentObject = CType(RSObjectModel.Application.Factory, Factory).Contact2020Form
    End Sub

    Private Sub Contact3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        bedo.OpenContact(contactId)
    End Sub
End Class
