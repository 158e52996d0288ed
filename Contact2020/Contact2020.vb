''' <summary>
''' Opens one contact record as a "Contact" document whose inspector is Form1, the way the main
''' program opens its records; a record already open has its tab brought forward instead.
''' </summary>
Public Class Contact2020

    Public Sub New(Id As String, name As String)
        For Each openDoc As RSObjectModel.Document In RSObjectModel.Application.Documents
            If String.Equals(openDoc.RSType, "Contact") AndAlso String.Equals(CStr(openDoc.Id), Id) Then
                Dim tab As RSObjectModel.Tab = RSObjectModel.Application.Tabs.GetTabForDocument(openDoc)
                If tab IsNot Nothing Then tab.Show()
                Return
            End If
        Next
        Dim doc As RSObjectModel.Document = RSObjectModel.Application.Documents.New(name, "Contact", Id)
        doc.DataObject = RSObjectModel.Application.Factory.GetDataObject
        ' Form1 takes its data object from the active document while it is built.
        RSObjectModel.Application.ActiveDocument = doc
        doc.Inspector = New Form1(Id)
        RSObjectModel.Application.Documents.Add(doc)
    End Sub

End Class
