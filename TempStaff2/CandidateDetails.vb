''' <summary>
''' Loads one candidate's vetting certificates, contact details and profile flags from the database
''' and exposes them as properties. The constructor stores the id and then calls GetOperativeData,
''' which runs three queries in a fixed order: certifications first, then the contact row, then
''' profile flags. Every property gets a default before any query runs, so rows that are absent
''' leave "", "No", "N/A", 0 or Date.MinValue in place. Errors are shown in a message box rather
''' than thrown, so a constructed instance can be only partly filled.
''' </summary>
Public Class CandidateDetails
    ''' <summary>
    ''' The id must be stored before GetOperativeData runs, because all three queries are formatted
    ''' with it.
    ''' </summary>
    Sub New(Id As String)
        contactId = Id
        Call GetOperativeData()
    End Sub


    ''' <summary>
    ''' This key is placed into the WHERE clause of all three queries.
    ''' </summary>
    Private contactId As String


    Public Property BarredListIssueDate As String
  
    Public Property DBSNo As String
    ''' <summary>
    ''' This stays at Date.MinValue when there is no DBS row or the row has no issue date.
    ''' </summary>
    Public Property DBSIssueDate As Date
    Public Property DBSUpdateCheck As String
    Public Property DBSComments As String
    Public Property CandidateNo As Integer
    Public Property DoB As String
    Public Property JobTitle As String
    Public Property DFENo As String
    Public Property DFECheck As String
    Public Property OverseasPoliceCheck As String
    Public Property Address1 As String
    Public Property Address2 As String
    Public Property Address3 As String
    Public Property City As String
    Public Property CandidateName As String
    Public Property CandidatePostcode As String

    '--------- HR Items
    Public Property IdCheckDate As String = ""
    ''' <summary>
    ''' These start as empty strings and GetOperativeData does not reset them, so a certificate the
    ''' contact lacks leaves its fields blank.
    ''' </summary>
    Public Property IdCheckRef As String = ""
    Public Property RightToWorkCheckDate As String = ""
    Public Property RightToWorkRef As String = ""
    Public Property UpdateServiceCheckDate As String = ""
    Public Property BarredCheckIssueDate As String = ""
    Public Property OverseasPoliceCheckDate As String = ""
    Public Property TeacherCheckDate As String = ""
    Public Property TeacherCheckRef As String = ""
    Public Property ChildCareDisqualificationDate As String = ""
    Public Property ProhibitedProfessionCheckDate As String = ""
    Public Property SafeGuardingTrainingIssueDate As String = ""




    Private Sub GetOperativeData()
        ' This returns one row per certification the contact holds, with the certificate's name;
        ' {0} receives the quote-escaped contact id.
        Dim SQLQuery As String = "SELECT Certificates.Certificate, Certifications.IssueDate, Certifications.CheckedDate,Certifications.CertificateReference FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN  Certificates ON Certifications.CertificateId = Certificates.CertificateId WHERE (Contacts.ContactId = '{0}')"
        ' Department, ContactSource and Discipline from this row are read into DBSNo, DFENo and
        ' DoB further down.
        Dim SQLQuery2 As String = "Select DisplayName, Address1, Address2, Address3, City, Postcode,JobTitle, CandidateRef, Department, ContactSource, Discipline From Contacts Where ContactId='{0}'"
        ' Profile rows are matched later by column position 0, which is ReportHeaderText.
        Dim SQLQuery3 As String = "SELECT Profiles.ReportHeaderText, ProfileInstances.HasItem, ProfileInstances.NotApplicable  FROM Profiles INNER JOIN ProfileInstances ON Profiles.ProfileId = ProfileInstances.ProfileId  Where profileinstances.ContactId = '{0}'"


        ' These defaults are the display text used when no matching row is found: "No" for the
        ' Yes/No flags and "N/A" for the DfE and overseas fields.
        Me.BarredListIssueDate = ""

        Me.DBSNo = ""
        Me.DBSIssueDate = Date.MinValue
        Me.DBSUpdateCheck = "No"
        Me.DBSComments = "No"
        Me.CandidateNo = 0
        Me.DoB = ""
        Me.JobTitle = ""
        Me.DFENo = "N/A"
        Me.DFECheck = "N/A"
        Me.OverseasPoliceCheck = "N/A"

        Dim SDate As String
        Dim CheckDate As String

        ' Single quotes are doubled so that an id containing ' stays inside the quoted '{0}'
        ' literal. A Nothing id becomes "".
        Dim SafeId As String = If(Me.contactId, "").Replace("'", "''")

        Try
            ' The Finally block restores the cursor whether or not a query fails.
            Cursor.Current = Cursors.WaitCursor
            Dim Data As DataTable
            Data = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(SQLQuery, SafeId))

            If Data.Rows.Count > 0 Then
                For Each certification As DataRow In Data.Rows
                    If certification.IsNull("IssueDate") Then
                        SDate = ""
                    Else
                        ' The format gives a two-digit day, an abbreviated month name in the
                        ' current culture, and a four-digit year.
                        SDate = CDate(certification.Item("IssueDate")).ToString("dd MMM yyyy")
                    End If
                    If certification.IsNull("CheckedDate") Then
                        CheckDate = ""
                    Else
                        CheckDate = CDate(certification.Item("CheckedDate")).ToString("dd MMM yyyy")
                    End If


                    ' The trimmed name must match a Case exactly, including letter case. Names
                    ' that match no Case are ignored. If there are several rows for the same
                    ' certificate, the last one read overwrites the earlier ones.
                    Select Case certification.Item("Certificate").ToString.Trim
                        Case "DBS"
                            ' DBS keeps the raw Date rather than formatted text, and a null issue
                            ' date leaves Date.MinValue.
                            If Not certification.IsNull("IssueDate") Then Me.DBSIssueDate = CDate(certification.Item("IssueDate"))

                        Case "Identity Check"
                            ' Identity, right-to-work and overseas checks take CheckedDate, while
                            ' the remaining certificates take IssueDate.
                            Me.IdCheckDate = CheckDate
                            Me.IdCheckRef = certification.Item("CertificateReference").ToString

                        Case "Right To Work"
                            Me.RightToWorkCheckDate = CheckDate
                            Me.RightToWorkRef = certification.Item("CertificateReference").ToString

                        Case "Update Service Check"
                            Me.UpdateServiceCheckDate = SDate
                        Case "Childcare Disqualification"
                            Me.ChildCareDisqualificationDate = SDate
                        Case "Overseas Police Clearance"
                            Me.OverseasPoliceCheckDate = CheckDate
                        Case "Barred Check List (L99)"
                            ' Both properties receive the same formatted issue date.
                            Me.BarredListIssueDate = SDate
                            Me.BarredCheckIssueDate = SDate
                        Case "Prohibited Profession Check"
                            Me.ProhibitedProfessionCheckDate = SDate
                        Case "Teacher Check"
                            Me.TeacherCheckDate = SDate
                            Me.TeacherCheckRef = certification.Item("CertificateReference").ToString
                        Case "SafeGuarding Training"
                            Me.SafeGuardingTrainingIssueDate = SDate

                        Case Else
                    End Select
                Next
            End If
            ' The same variable is reused for the next query's table.
            Data.Dispose()


            Data = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(SQLQuery2, SafeId))
            ' Only the first row is read. With no contact row, every default set above remains.
            If Data.Rows.Count > 0 Then
                Dim contactRow As DataRow = Data.Rows(0)
                Me.JobTitle = contactRow.Item("JobTitle").ToString
                If Not contactRow.IsNull("CandidateRef") Then
                    ' CInt throws when CandidateRef is not numeric. The Catch handles it, and the
                    ' remaining contact fields and all profile flags keep their defaults.
                    Me.CandidateNo = CInt(contactRow.Item("CandidateRef"))
                Else
                    Me.CandidateNo = 0
                End If

                Me.DBSNo = ""
                ' An empty Department leaves DBSNo as "".
                If Not String.IsNullOrEmpty(contactRow.Item("Department").ToString) Then
                    Me.DBSNo = contactRow.Item("Department").ToString
                End If

                ' DFENo keeps "N/A" unless ContactSource has text.
                If Not String.IsNullOrEmpty(contactRow.Item("ContactSource").ToString) Then
                    Me.DFENo = contactRow.Item("ContactSource").ToString
                End If


                ' DoB is filled from the Discipline column as text.
                Me.DoB = contactRow.Item("Discipline").ToString
                Me.CandidateName = contactRow.Item("DisplayName").ToString
                Me.Address1 = contactRow.Item("Address1").ToString
                Me.Address2 = contactRow.Item("Address2").ToString
                Me.Address3 = contactRow.Item("Address3").ToString
                Me.City = contactRow.Item("City").ToString
                Me.CandidatePostcode = contactRow.Item("Postcode").ToString
            End If
            Data.Dispose()


            Data = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(SQLQuery3, SafeId))


            If Data.Rows.Count > 0 Then
                For Each profile As DataRow In Data.Rows
                    ' Lower-casing makes the match ignore the header's letter case. Unlike the
                    ' certificate names, this value is not trimmed, so spacing must match exactly.
                    Select Case profile.Item(0).ToString.ToLower
                        Case "dbs comments"
                            ' A null HasItem leaves the flag at its default or at the value set by
                            ' an earlier row.
                            If Not profile.IsNull("HasItem") Then
                                If CBool(profile.Item("HasItem")) Then
                                    Me.DBSComments = "Yes"
                                Else
                                    Me.DBSComments = "No"
                                End If
                            End If

                        Case "update service"
                            If Not profile.IsNull("HasItem") Then
                                If CBool(profile.Item("HasItem")) Then
                                    Me.DBSUpdateCheck = "Yes"
                                Else
                                    Me.DBSUpdateCheck = "No"
                                End If
                            End If
                        Case "dfe check"
                            If Not profile.IsNull("HasItem") Then
                                If CBool(profile.Item("HasItem")) Then
                                    Me.DFECheck = "Yes"
                                Else
                                    Me.DFECheck = "No"
                                End If
                            End If
                        Case "overseas check"
                            If Not profile.IsNull("HasItem") Then
                                If CBool(profile.Item("HasItem")) Then
                                    Me.OverseasPoliceCheck = "Yes"
                                Else
                                    Me.OverseasPoliceCheck = "No"
                                End If
                            End If

                        Case Else
                    End Select
                Next

            End If
        Catch ex As Exception
            ' Any query or conversion exception is shown and swallowed, and the remaining Dispose
            ' calls are skipped. The constructor still returns, with properties filled only up to
            ' the point of failure.
            MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is reset here on both the success and the failure paths.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
