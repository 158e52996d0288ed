' SearchGUI's constructor and the fields CloseDown releases. The form gets its own data object and
' search controller; SearchGUI_Load makes the data object the document's.
Partial Public Class SearchGUI

    Private doc As RSObjectModel.Document
    Private searchList As ArrayList
    Private loadedObjects As ArrayList

    Public Sub New()
        InitializeComponent()
        doc = RSObjectModel.Application.ActiveDocument
        DataSource = New BusinessComponent
        Controller = New SearchController
    End Sub

End Class
