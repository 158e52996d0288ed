Public Class Class1
    Sub New()
        Dim menu As RSObjectModel.Menu = RSObjectModel.Application.Menus(0)
        'Defines the menu name, text, and tag that will display in the Main Menu. 
        RSObjectModel.Application.MainMenuItems.Add(New RSObjectModel.MainMenuItem("Temp Staff2", "Test", menu.Tag, Me))
        'This creates an event handler that will be handled by a method defined below
        AddHandler RSObjectModel.Application.MainMenuItems.OnClick, AddressOf Startup
    End Sub

    ''' <summary>
    ''' Runs for every main menu click, so only the item named "Temp Staff2", as registered in New,
    ''' is handled.
    ''' </summary>
    Private Sub Startup(ByVal item As RSObjectModel.MainMenuItem, ByVal source As Object)
        'Listener defining the main menu item name of this utility and what will happen when it is clicked. 
        If item.Name = "Temp Staff2" Then
            Dim Tabs As RSObjectModel.Tab
            For Each Tabs In RSObjectModel.Application.Tabs
                ' Prefix match: the first open tab whose name begins with "Temp Staff2" is shown
                ' instead of opening a second document.
                If Tabs.Name.StartsWith("Temp Staff2") Then
                    Tabs.Show()
                    Exit Sub
                End If
            Next
            Dim NewDoc As RSObjectModel.Document
            NewDoc = RSObjectModel.Application.Documents.New("Temp Staff2 V32.1",
            "TempStaff2", "")
            'extra Code to make a DLL work and fill the screen that it opens
            NewDoc.InspectorType = Nothing
            NewDoc.DataObject = RSObjectModel.Application.Factory.GetDataObject
            NewDoc.Inspector = New TempsMain ' this calls my form
            ' Added only after its data object and inspector are set.
            RSObjectModel.Application.Documents.Add(NewDoc)
        End If
    End Sub

End Class
