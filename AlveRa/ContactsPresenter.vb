''' <summary>
''' Connects a contacts view to a model. The constructor binds the view's binding source to the
''' model's data table, so each model query changes what the view lists. Text entry and type changes
''' route into one dispatcher that maps the selection to a model query, passing the view's text and
''' descriptor. ListShown is raised only when a query leaves rows. Every handler reads View and
''' Model, so the constructor must run first.
''' </summary>
Public Class ContactsPresenter

    Private View As ContactsView
    Public Model As ContactsModel

    Public Event ListShown()

    Public Sub New(viewForm As ContactsView)
        View = viewForm
        Model = New ContactsModel
        View.BindingSource.DataSource = Model.DataTable
    End Sub

    Public Sub TextEntered()
        SearchItemSelected()
    End Sub

    Public Sub ContactTypeSelected()
        ' A type change re-runs the search only when View.Text is non-empty or the choice is a
        ' hotlist, since the hotlist queries take no text.
        If View.Text <> "" Or View.Selection.ToLower = "my hotlist" Or View.Selection.ToLower = "all hotlists" Then
            SearchItemSelected()
        End If
    End Sub

    Public Sub SearchItemSelected()
        ' Matching ignores case because the selection is lowercased, but Case Else passes the
        ' original-case selection on to GetSelection.
        Select Case View.Selection.ToLower
            Case "lastname"
                Model.GetLastName(View.TextValue, View.Descriptor)
            Case "my hotlist"
                Model.GetHotList(View.Descriptor)
            Case "all hotlists"
                Model.GetAllHotLists(View.Descriptor)
            Case "newtoday"
                Model.GetDateSelection("RegDate", System.DateTime.Today, System.DateTime.Today, View.Descriptor)
            Case "newlast7days"
                ' Ranges run from today minus N days to today, so on the 10th "newlast7days" spans
                ' the 3rd to the 10th.
                Model.GetDateSelection("RegDate", System.DateTime.Today.AddDays(-7), System.DateTime.Today, View.Descriptor)
            Case "newlast10days"
                Model.GetDateSelection("RegDate", System.DateTime.Today.AddDays(-10), System.DateTime.Today, View.Descriptor)
            Case "updatedtoday"
                Model.GetDateSelection("LastUpdate", System.DateTime.Today, System.DateTime.Today, View.Descriptor)
            Case "updated7days"
                Model.GetDateSelection("LastUpdate", System.DateTime.Today.AddDays(-7), System.DateTime.Today, View.Descriptor)
            Case "updated10days"
                Model.GetDateSelection("LastUpdate", System.DateTime.Today.AddDays(-10), System.DateTime.Today, View.Descriptor)
            Case "candidateref"
                Model.GetCandidateRef(View.TextValue)
                ' A reference that matches exactly one row opens that contact's form directly,
                ' using the first row's DisplayName and ContactId.
                If View.BindingSource.Count = 1 Then
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), View.BindingSource.Item(0)("DisplayName"), View.BindingSource.Item(0)("ContactId"), RRModule.Candidates)
                End If
            Case "quicksearch"
                ' Leaving here also skips the ListShown check below.
                Exit Sub
            Case "email", "email2", "email3"
                Model.GetEMail(View.Selection, View.TextValue, View.Descriptor)
            Case "contains"
                Model.GetNameByContains(View.TextValue, View.Descriptor)
            Case "lastnamecontains"
                Model.GetLastNameByContains(View.TextValue, View.Descriptor)
            Case "mobiletel"
                Model.GetMobileTel(View.Selection, View.TextValue, View.Descriptor)
            Case "updated from sharpspring"
                Model.SSUpdated
            Case Else
                Model.GetSelection(View.Selection, View.TextValue, View.Descriptor)
        End Select
        If View.BindingSource.Count > 0 Then RaiseEvent ListShown()
    End Sub

End Class
