''' <summary>
''' Edits a basic contact, or enters a new one (a plain contact, descriptor 0) when the id is
''' empty, and saves it through the data server. Given a data object, the contact is taken from it
''' and left for its owner to save.
''' </summary>
Public Class BasicContactForm
    Inherits ContactEdit

    Public Sub New(ByVal Id As String)
        Me.New(Id, Nothing)
    End Sub

    Public Sub New(ByVal Id As String, ByVal bedo As BusinessComponent)
        MyBase.New(If(bedo, New BusinessComponent))
        If bedo Is Nothing Then
            ownData = DataSource.GetContactData(If(Id, ""))
            If Not ownData Then Exit Sub
        End If
        Row = If(String.IsNullOrEmpty(Id), Contact2.NewContact(DataSource, 0), DataSource.FindContact(Id))
        ShowFields("Title", "FirstName", "LastName", "Company", "JobTitle", "WorkTel", "MobileTel", "Email", "Address1", "Address2", "City", "County", "Postcode", "Country")
    End Sub

    Public ReadOnly Property Id As String
        Get
            Return If(Row Is Nothing, "", Row(0).ToString)
        End Get
    End Property
End Class
