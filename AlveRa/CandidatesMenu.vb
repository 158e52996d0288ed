''' <summary>
''' The candidates page opened from the side menu (see ClientsMenu).
''' </summary>
Public Class CandidatesMenu
    Inherits ClientsMenu

    ''' <summary>
    ''' Overrides the base menu's entries: each key is the caption shown in the side menu and each
    ''' value is the action run when that caption is chosen, so adding a page means adding one pair
    ''' here.
    ''' </summary>
    Protected Overrides Function Entries() As Dictionary(Of String, Action)
        Return New Dictionary(Of String, Action) From {
            {"New Candidate", Sub() RSObjectModel.Application.Factory.ShowContact("", "New Candidate", 2)},
            {"My Candidates", Sub() RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)},
            {"Quick Search", Sub()
                                 ' Quick Search is the only entry shown modally, and ShowDialog
                                 ' does not dispose a form when it closes, so Using disposes it
                                 ' once the dialog returns.
                                 Using search As New QuickSearch
                                     search.ShowDialog()
                                 End Using
                             End Sub},
            {"Add CVs", Sub() RRdata.DisplayForms.ShowForm(GetType(AddCV2), "Add CVs")},
            {"CVs Pending", Sub() RRdata.DisplayForms.ShowForm(GetType(PendingCvs2), "CVs Pending")},
            {"Applicants", Sub() RRdata.DisplayForms.ShowForm(GetType(AppTracker1), "Applicants")},
            {"Import Data", Sub() RRdata.DisplayForms.ShowForm(GetType(ImportExcel), "Import Data")}}
    End Function
End Class
