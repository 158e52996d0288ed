''' <summary>
''' Opens application forms as tabbed documents through the RSObjectModel application object. The
''' two-argument ShowForm first reuses an open document whose RSType equals the form type's name, so
''' most forms get one tab each; a fixed set of names always get a fresh tab, titled with a
''' six-character key from TabIdent. The three- and four-argument overloads open record-specific
''' views, either by passing RSItemArgs to Application.Open or by building the inspector instance
''' directly. ShowFormOrig follows the four-argument path without its contractor redirect.
''' </summary>
Public Class DisplayForm
    ''' <summary>
    ''' Tab control handed in by the constructor and kept for the form's lifetime.
    ''' </summary>
    Private WithEvents TabControl As Crownwood.DotNetMagic.Controls.TabControl
    ''' <summary>
    ''' Cleared at the start of each two- or three-argument ShowForm call, then set to the record id
    ''' when a company or vacancy is opened; the four-argument overloads leave it unchanged.
    ''' </summary>
    Private sCurrentId As String

    Sub New(ByVal tControl As Crownwood.DotNetMagic.Controls.TabControl)
        TabControl = tControl
    End Sub

    Public Function ShowForm(ByRef FormX As Type, ByVal TabLabel As String) As Object
        sCurrentId = ""
        Try
            Dim oDoc As RSObjectModel.Document = Nothing
            ' Matches on RSType, which holds the form type name given at creation, not on the tab
            ' title, so retitled tabs are still found.
            For Each oXDoc As RSObjectModel.Document In RSObjectModel.Application.Documents
                If oXDoc.RSType = FormX.Name Then
                    oDoc = oXDoc
                    Exit For
                End If
            Next
            ' Names listed here skip reuse even when a match was found; the Select below then
            ' replaces oDoc with a new document, so several e-mailers, search results or lists can
            ' be open at once.
            If oDoc IsNot Nothing And FormX.Name <> "Emailer2" And FormX.Name <> "SearchResults" And FormX.Name <> "SearchGUI" And FormX.Name <> "ListsForm" And FormX.Name <> "Emailer4" And FormX.Name <> "CompanyLists" And FormX.Name <> "Emailer3" Then
                RSObjectModel.Application.Tabs.GetTabForDocument(oDoc).Show()
                Return oDoc.Inspector
            End If

            ' Each case sets only the tab title, and Placements and Placements2 share the title
            ' "Placements" while staying separate by RSType. A name with no case leaves oDoc as
            ' Nothing, so the next line throws and the Catch shows the message and returns
            ' Nothing.
            Select Case FormX.Name
                Case "AllCompanies"
                    oDoc = RSObjectModel.Application.Documents.New("All Companies", FormX.Name, "")
                Case "MyContacts"
                    oDoc = RSObjectModel.Application.Documents.New("My Contacts", FormX.Name, "")
                Case "CandidatesMenu"
                    oDoc = RSObjectModel.Application.Documents.New("CandidatesMenu", FormX.Name, "")
                Case "CompaniesMenu"
                    oDoc = RSObjectModel.Application.Documents.New("CompaniesMenu", FormX.Name, "")
                Case "ClientsMenu"
                    oDoc = RSObjectModel.Application.Documents.New("ClientsMenu", FormX.Name, "")
                Case "Browser"
                    oDoc = RSObjectModel.Application.Documents.New("Browser", FormX.Name, "")
                Case "Admin2"
                    oDoc = RSObjectModel.Application.Documents.New("Admin Menus", FormX.Name, "")
                Case "IDEDiary"
                    oDoc = RSObjectModel.Application.Documents.New("Diary", FormX.Name, "")
                    ' The diary and the schedule view (XtraForm1) are both bound to the same
                    ' RRdata.DiaryData object.
                    oDoc.DataObject = RRdata.DiaryData
                Case "AddCV2"
                    oDoc = RSObjectModel.Application.Documents.New("Add CVs", FormX.Name, "")
                Case "OutLookInterface"
                    oDoc = RSObjectModel.Application.Documents.New("Outlook", FormX.Name, "")
                Case "WebManager"
                    oDoc = RSObjectModel.Application.Documents.New("WebManager", FormX.Name, "")
                Case "Desktop2"
                    oDoc = RSObjectModel.Application.Documents.New("DeskTop", FormX.Name, "")
                Case "ImportExcel"
                    oDoc = RSObjectModel.Application.Documents.New("ImportExcel", FormX.Name, "")
                Case "Search3"
                    oDoc = RSObjectModel.Application.Documents.New("Search", FormX.Name, "")
                Case "DataManager"
                    oDoc = RSObjectModel.Application.Documents.New("DataManager", FormX.Name, "")
                Case "JobsBoard"
                    oDoc = RSObjectModel.Application.Documents.New("JobsBoard", FormX.Name, "")
                Case "StartForm"
                    oDoc = RSObjectModel.Application.Documents.New("Today Page", FormX.Name, "")
                Case "WDSSearch2"
                    oDoc = RSObjectModel.Application.Documents.New("CV Search", FormX.Name, "")
                Case "MenusMain"
                    oDoc = RSObjectModel.Application.Documents.New("Database Setup", FormX.Name, "")
                Case "Placements"
                    oDoc = RSObjectModel.Application.Documents.New("Placements", FormX.Name, "")
                Case "Placements2"
                    oDoc = RSObjectModel.Application.Documents.New("Placements", FormX.Name, "")
                Case "Emailer2"
                    ' TabIdent gives each new e-mailer a distinct title, for example "E-Mailer"
                    ' plus six key characters.
                    oDoc = RSObjectModel.Application.Documents.New("E-Mailer" & TabIdent(), FormX.Name, "")
                Case "Emailer3"
                    oDoc = RSObjectModel.Application.Documents.New("E-Mailer" & TabIdent(), FormX.Name, "")
                Case "Emailer4"
                    oDoc = RSObjectModel.Application.Documents.New("E-Mailer" & TabIdent(), FormX.Name, "")
                Case "PendingCvs2"
                    oDoc = RSObjectModel.Application.Documents.New("CVs Pending", FormX.Name, "")
                Case "SearchResults"
                    oDoc = RSObjectModel.Application.Documents.New("Search#" & TabIdent(), FormX.Name, "")
                Case "InterviewMailer"
                    oDoc = RSObjectModel.Application.Documents.New("InterviewMail", FormX.Name, "")
                Case "Search2"
                    oDoc = RSObjectModel.Application.Documents.New("Search2", FormX.Name, "")
                Case "MediaPlayer"
                    oDoc = RSObjectModel.Application.Documents.New("MediaPlayer", FormX.Name, "")
                Case "CallList"
                    oDoc = RSObjectModel.Application.Documents.New("Sales Calls", FormX.Name, "")
                Case "Interviews2"
                    oDoc = RSObjectModel.Application.Documents.New("Interviews", FormX.Name, "")
                Case "SearchGUI"
                    oDoc = RSObjectModel.Application.Documents.New("NewSearch#" & TabIdent(), FormX.Name, "")
                Case "Whiteboard"
                    oDoc = RSObjectModel.Application.Documents.New("Whiteboard", FormX.Name, "")
                Case "SQLIssuer"
                    oDoc = RSObjectModel.Application.Documents.New("Direct DB Search", FormX.Name, "")
                Case "CallBacks"
                    oDoc = RSObjectModel.Application.Documents.New("CallBacks", FormX.Name, "")
                Case "ListsForm"
                    oDoc = RSObjectModel.Application.Documents.New("ListsForm " & TabIdent(), FormX.Name, "")
                Case "CompanyLists"
                    oDoc = RSObjectModel.Application.Documents.New("CompanyLists " & TabIdent(), FormX.Name, "")
                Case "LeadsForm2"
                    oDoc = RSObjectModel.Application.Documents.New("Leads", FormX.Name, "")
                Case "XtraForm1"
                    oDoc = RSObjectModel.Application.Documents.New("Schedule", FormX.Name, "")
                    oDoc.DataObject = RRdata.DiaryData
                Case "LonglistKanban"
                    oDoc = RSObjectModel.Application.Documents.New("Longlist", FormX.Name, "")
                Case "AppTracker1"
                    oDoc = RSObjectModel.Application.Documents.New("Applicants", FormX.Name, "")
                Case "CVComposer"
                    oDoc = RSObjectModel.Application.Documents.New("CV Composer", FormX.Name, "")
                Case "ImportSalesQL"
                    oDoc = RSObjectModel.Application.Documents.New("Sales QL", FormX.Name, "")
                Case "OrganiserMain"
                    oDoc = RSObjectModel.Application.Documents.New("Organiser", FormX.Name, "")

            End Select
            ' The document receives the form type, not an instance, unlike the three-argument
            ' overload, which constructs the inspector itself.
            oDoc.InspectorType = FormX
            RSObjectModel.Application.Documents.Add(oDoc)
            Return oDoc.Inspector
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike the other overloads there is no Try here, so any exception goes back to the caller.
    ''' </summary>
    Public Function ShowForm(ByRef FormX As Type, ByVal TabLabel As String, ByVal Param1 As Object) As Object
        sCurrentId = ""
        Dim oDoc As RSObjectModel.Document = Nothing
        Dim Data As String = ""
        Select Case FormX.Name
            Case "Company2"
                sCurrentId = Param1.ToString
                ' Titles get a suffix of a space plus the first six characters of the id; an id of
                ' "AB12345678" gives " AB1234", while an id shorter than six characters adds
                ' nothing.
                If Param1.ToString.Length < 6 Then
                    Data = ""
                Else
                    Data = " " & Param1.ToString.Substring(0, 6)
                End If
                Dim NOI As New RSObjectModel.RSItemArgs(TabLabel & Data, "Companies", CStr(Param1), 0)
                ' Company and vacancy records are opened by Application.Open with Me as sender,
                ' and the caller receives Nothing rather than a form.
                RSObjectModel.Application.Open(Me, NOI)
                Return Nothing
            Case "Vacancy3"
                sCurrentId = Param1.ToString
                Dim NOI As New RSObjectModel.RSItemArgs(TabLabel + " " + Param1, "Vacancies", CStr(Param1), 0)
                RSObjectModel.Application.Open(Me, NOI)
                Return Nothing
            Case "Listing2"
                ' Param1 picks the listing: 1 gives Clients, 2 Candidates and 3 Vacancies; these
                ' names become the document title and the lookup key below.
                Select Case Param1
                    Case 1
                        Data = "Clients"
                    Case 2
                        Data = "Candidates"
                    Case 3
                        Data = "Vacancies"
                End Select
                oDoc = Nothing
                For Each oXDoc As RSObjectModel.Document In RSObjectModel.Application.Documents
                    ' This lookup compares Name, not RSType, because all three listings share the
                    ' RSType "Listing2".
                    If oXDoc.Name = Data Then
                        oDoc = oXDoc
                        Exit For
                    End If
                Next
                If oDoc IsNot Nothing Then
                    RSObjectModel.Application.Tabs.GetTabForDocument(oDoc).Show()
                    Return oDoc.Inspector
                Else
                    oDoc = RSObjectModel.Application.Documents.New(Data, "Listing2", "")
                    ' The new document is made active before its inspector is assigned and before
                    ' the shared Add at the end of the Select.
                    RSObjectModel.Application.ActiveDocument = oDoc
                    oDoc.Inspector = New Listing2(Param1)
                End If
            Case "Emailer2"
                oDoc = RSObjectModel.Application.Documents.New("E-Mailer" & TabIdent(), FormX.Name, "")
                oDoc.Inspector = New Emailer2(Param1)
            Case "Emailer3"
                ' Param1 is not used here, and the title prefix is "E-Mailer3" rather than the
                ' "E-Mailer" used by the two-argument overload.
                oDoc = RSObjectModel.Application.Documents.New("E-Mailer3" & TabIdent(), FormX.Name, "")
                oDoc.Inspector = New Emailer3
            Case "ContractorForm"
                oDoc = RSObjectModel.Application.Documents.New(TabLabel & " ", FormX.Name, "")
                oDoc.Inspector = New ContractorForm(CStr(Param1))
        End Select
        ' Listing2, Emailer2, Emailer3 and ContractorForm reach this point; the Company2, Vacancy3
        ' and existing-listing paths have already returned.
        RSObjectModel.Application.Documents.Add(oDoc)
        Return oDoc.Inspector

    End Function

    ''' <summary>
    ''' Takes the first six characters of a new key from the object model's factory, so tab titles
    ''' of multi-instance forms differ; Substring throws if the key is shorter than six characters.
    ''' </summary>
    Private Function TabIdent() As String
        Return CStr(RSObjectModel.Application.Factory.GetStringKey()).Substring(0, 6)
    End Function

    ''' <summary>
    ''' Param2 works as a record status: above 2 the contact is refused as archived, exactly 2 may
    ''' redirect to the contractor form, and the rest open as contacts. The value returned is the
    ''' RSItemArgs, not a form.
    ''' </summary>
    Public Function ShowForm(ByRef FormX As Type, ByVal TabLabel As String, ByVal Param1 As Object, ByVal Param2 As Object) As Object
        Dim Data As String
        If Param1.ToString.Length < 6 Then
            Data = ""
        Else
            Data = " " & Param1.ToString.Substring(0, 6)
        End If
        Try

            ' The comparison is late bound on an Object, so Param2 must hold a value that converts
            ' to a number, or the Catch reports the error.
            If Param2 > 2 Then
                MessageBox.Show("This contact has been archived and must be recovered before opening")
                Return Nothing
            Else
                Cursor.Current = Cursors.WaitCursor
                ' The redirect happens only when the settings table holds a row with Id 257 and
                ' the status is 2. The label passed on already includes the id suffix, and
                ' ContractorForm adds a trailing space to it.
                If RRdata.dtSettings.Select.Count(Function(p) p("Id") = 257) > 0 And Param2 = 2 Then
                    Return ShowForm(GetType(ContractorForm), TabLabel & Data, Param1)
                End If
                Dim NOI As New RSObjectModel.RSItemArgs(TabLabel & Data, "Contacts", CStr(Param1), Param2)
                RSObjectModel.Application.Open(Me, NOI)
                Return NOI
            End If
        Catch ex As Exception
            MessageBox.Show("Error in record " & ex.ToString)
        Finally
            ' Finally restores the cursor on every exit, including the early returns and the error
            ' path.
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same flow as the four-argument ShowForm, except that a status of 2 is always opened as a
    ''' contact, with no check of the settings table.
    ''' </summary>
    Public Function ShowFormOrig(ByRef FormX As Type, ByVal TabLabel As String, ByVal Param1 As Object, ByVal Param2 As Object) As Object
        Dim Data As String
        If Param1.ToString.Length < 6 Then
            Data = ""
        Else
            Data = " " & Param1.ToString.Substring(0, 6)
        End If
        Try
            If Param2 > 2 Then
                MessageBox.Show("This contact has been archived and must be recovered before opening")
                Return Nothing
            Else
                Cursor.Current = Cursors.WaitCursor
                Dim NOI As New RSObjectModel.RSItemArgs(TabLabel & Data, "Contacts", CStr(Param1), Param2)
                RSObjectModel.Application.Open(Me, NOI)
                Return NOI
            End If
        Catch ex As Exception
            MessageBox.Show("Error in record " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function

End Class
