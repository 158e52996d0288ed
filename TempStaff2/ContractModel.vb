' Loads one Contract booking from Contracts2, records which of its properties change, and saves it
' back either as a new contract with availability and rate records or as field-by-field updates.
' GetContract fills the shared booking1 field and attaches OnPropertyChanged, which collects
' changed names in updatedFields for UpdateBooking; SaveData chooses between that and
' SaveNewBooking. Other methods reuse the loaded booking to register it on Time Sheet Portal, send
' confirmation e-mail and SMS, fill a Word assignment statement, and maintain Availability,
' RateInstances and LogItems rows. A booking must be loaded first, and only GetContract turns on
' change tracking.
Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports RSBusinessEventArgs2
Imports RSFiles2
Imports RSObjects.JournalEntry
Imports RSObjects
Imports RSObjectModel
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' One instance holds a single booking plus cached lookups; details and dtAddress are filled once
''' and never refreshed, so they keep the first operative's and client's data if booking1 is later
''' replaced.
''' </summary>
Public Class ContractModel

    ''' <summary>
    ''' Taken from GlobalVariables.ControllerObj in both constructors; supplies the current UserId,
    ''' the journal, SMS sending and logging, week-ending dates and the client view's selected
    ''' availability items.
    ''' </summary>
    Private Controller As Controller
    ''' <summary>
    ''' The booking every method works on; GetContract replaces it with a newly built Contract,
    ''' while the Booking property and the first constructor set it directly.
    ''' </summary>
    Private booking1 As Contract = Nothing
    ''' <summary>
    ''' Filled only by GetClearances and exposed through Clearances; Nothing until that runs.
    ''' </summary>
    Private dtClearances As DataTable
    ''' <summary>
    ''' Names of Contract properties changed since GetContract finished loading, each listed once in
    ''' first-change order. It stays Nothing until GetContract runs, and UpdateBooking then writes
    ''' nothing.
    ''' </summary>
    Private updatedFields As List(Of String)
    Private expiry As Date = Date.Parse("1 jan 2020")
    Private startDate As Date = Date.Parse("1 jan 2000")
    ''' <summary>
    ''' Loaded on first use by SendConfirmationEMail, and only when
    ''' Application.Settings.IsSupplyRoom is set; AssignmentSubs returns without touching the
    ''' template while it is Nothing.
    ''' </summary>
    Private details As CandidateDetails = Nothing
    ''' <summary>
    ''' Client address table, queried once by SendConfirmationEMail for booking1.ClientId and then
    ''' reused by that method and by AssignmentSubs for the life of the model.
    ''' </summary>
    Private dtAddress As DataTable = Nothing
    ''' <summary>
    ''' Portal login token set by SendToTSP and passed to every TSP helper call in that method; each
    ''' call of SendToTSP logs in again.
    ''' </summary>
    Private token As String

    ''' <summary>
    ''' Unlike GetContract, this does not attach the PropertyChanged handler, so edits to bk are not
    ''' recorded for UpdateBooking.
    ''' </summary>
    Public Sub New(ByVal bk As Contract)
        booking1 = bk
        Controller = GlobalVariables.ControllerObj
    End Sub
    Public Sub New()
        Controller = GlobalVariables.ControllerObj
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil. Nothing comes back as Nothing, which String.Format renders as empty
    ''' text.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return Nothing
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Detaches the change handler and drops both references; afterwards the model cannot be used,
    ''' since nearly every method dereferences booking1 or Controller. Any exception, including one
    ''' from a model with no booking loaded, is shown in a message box rather than thrown.
    ''' </summary>
    Public Sub CloseObject()
        Try
            RemoveHandler booking1.PropertyChanged, AddressOf OnPropertyChanged
            booking1 = Nothing
            Controller = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Setting this swaps booking1 without attaching the change handler or resetting updatedFields,
    ''' so tracking still refers to whatever GetContract loaded last.
    ''' </summary>
    Public Property Booking As Contract
        Get
            Return booking1
        End Get
        Set(ByVal Value As Contract)
            Me.booking1 = Value
        End Set
    End Property

    ReadOnly Property Clearances As DataTable
        Get
            Return dtClearances
        End Get
    End Property
    ''' <summary>
    ''' Reads one contract row inner-joined to Contacts on OperativeId, so a contract whose
    ''' operative has no Contacts row yields no row and the method returns Nothing; a missing table
    ''' also gives Nothing. On success it builds a fresh booking1, maps each column onto a Contract
    ''' property, resets change tracking and returns the booking. If a conversion throws, the error
    ''' is shown and whatever booking1 holds at that moment is returned, which may be partly filled.
    ''' </summary>
    Public Function GetContract(ByVal contractId As String) As Contract

        ' Written into a null EndDate below so the booking always gets a date.
        Dim ctrExpiry As Date = CDate("2000-01-01")

        ' Contracts2 also has a DisplayName column, so the contact's name is aliased as Operative
        ' to keep the two apart.
        Dim sSQL As String = "SELECT Contracts2.*, Contacts.DisplayName AS Operative FROM Contacts INNER JOIN " & _
                             " Contracts2 ON Contacts.ContactId = Contracts2.OperativeId " & _
                             " Where ContractId='{0}'"
        Try
            Dim dt As DataTable = Application.DataService.DataServer.SQLQuery(String.Format(sSQL, SqlText(contractId)))
            If dt Is Nothing Then
                Return Nothing
            End If
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Dim dr As DataRow = dt.Rows(0)
            booking1 = New Contract
            booking1.IsNew = False
            ' Nullable numeric and Boolean columns are tested with IsNull before converting,
            ' because CDec, CType and CInt throw on DBNull; a null rate becomes zero.
            If dr.IsNull("ChargeRate") Then
                booking1.ChargeRate = 0.0D
            Else
                booking1.ChargeRate = CDec(dr("ChargeRate"))
            End If
            If dr.IsNull("PayRate") Then
                booking1.PayRate = 0.0D
            Else
                booking1.PayRate = CDec(dr("PayRate"))
            End If
            Booking.Shift = dr("Shift").ToString
            Booking.ShiftId = dr("ShiftId").ToString
            booking1.ShiftHours = dr("ShiftTimes").ToString
            booking1.WorkHours = dr("WorkHours").ToString
            booking1.KeySkill1 = dr("KeySkill1").ToString
            booking1.KeySkill2 = dr("KeySkill2").ToString
            ' The ContractId is taken from the first column of the result, which comes from
            ' Contracts2.*, rather than by column name.
            booking1.ContractId = dr.Item(0).ToString
            booking1.CompanyName = dr("CompanyName").ToString
            booking1.CompanyId = dr("CompanyId").ToString
            booking1.ClientId = dr("ClientId").ToString
            ' ClientName and DisplayName are both filled from the contract's DisplayName column,
            ' not from the joined contact.
            booking1.ClientName = dr("DisplayName").ToString
            booking1.DisplayName = dr("DisplayName").ToString
            booking1.Operative = dr("Operative").ToString
            booking1.SiteReference = dr("SiteReference").ToString
            ' StartDate has no null check; a null value makes CDate throw, and the catch then
            ' returns the partly filled booking.
            booking1.StartDate = CDate(dr("StartDate"))
            ' A null EndDate is replaced in the in-memory row only; EndEdit ends the row edit, but
            ' this method writes nothing back, so the stored value stays null.
            If dr.IsNull("EndDate") Then
                dr("EndDate") = ctrExpiry
                dr.EndEdit()
            End If
            booking1.EndDate = CDate(dr("EndDate"))
            booking1.PurchaseRef = dr("PurchaseRef").ToString
            booking1.Username = dr("Username").ToString
            ' UserId comes from the logged-in controller, not from the row, while Username keeps
            ' the stored name; SendToTSP uses both.
            booking1.UserId = Controller.UserId
            ' Empty or null notes become the literal text None.
            If String.IsNullOrEmpty(dr("Notes").ToString) Then
                booking1.Notes = "None"
            Else
                booking1.Notes = dr("Notes").ToString
            End If
            booking1.Description = dr("Description").ToString
            booking1.ReportTo = dr("ReportTo").ToString
            booking1.InvoicesTo = dr("InvoicesTo").ToString
            booking1.SiteName = dr("SiteName").ToString
            ' Several properties live under differently named columns: PendingContractId in
            ' ClientAccount, TerminationPeriod in NominalCode, CustomerOrderNo in Segment,
            ' SocialSecurityNo in Comments, RateId in CandidateProvider and IsLocked in
            ' IsExtension. SaveNewBooking and UpdateBooking write them back to the same columns,
            ' so a mapping change must be made in all three methods together.
            booking1.PendingContractId = dr("ClientAccount").ToString
            booking1.SiteReference = dr("SiteReference").ToString
            booking1.OperativeId = dr("OperativeId").ToString
            booking1.ContractType = dr("ContractType").ToString
            booking1.TerminationPeriod = dr("NominalCode").ToString
            booking1.CustomerOrderNo = dr("Segment").ToString
            booking1.PAYE = dr("PAYE").ToString
            booking1.Currency = dr("Currency").ToString
            booking1.PayRollNo = dr("PayRollNo").ToString
            If dr.IsNull("VATExempt") Then
                booking1.VATExempt = False
            Else
                booking1.VATExempt = CType(dr("VATExempt"), Boolean)
            End If
            booking1.VATNo = dr("VATNo").ToString
            ' As with EndDate, a null RegDate is set to the current time in the in-memory row
            ' only.
            If dr.IsNull("RegDate") Then
                dr("RegDate") = Date.Now
            End If
            booking1.RegDate = CDate(dr("RegDate"))
            booking1.ParentContract = dr("ParentContract").ToString
            If dr.IsNull("IsExtension") Then
                booking1.IsLocked = False
            Else
                booking1.IsLocked = CType(dr("IsExtension"), Boolean)
            End If
            ' The value is parsed from its text form with the current culture; if parsing fails,
            ' TryParse writes zero into EstimatedValue through VB's copy-back of the ByRef
            ' property argument.
            If dr.IsNull("EstimatedValue") Then
                booking1.EstimatedValue = 0.0D
            Else
                Dim estVal As String = dr("EstimatedValue").ToString
                Decimal.TryParse(estVal, booking1.EstimatedValue)
            End If
            ' A blank Comments column falls back to the candidate's NINumber, read through GetItem
            ' with the operative id.
            If String.IsNullOrEmpty(dr("Comments").ToString) Then
                booking1.SocialSecurityNo = Application.DataService.DataServer.GetItem("Candidates", booking1.OperativeId, "NINumber")
            Else
                booking1.SocialSecurityNo = dr("Comments").ToString
            End If
            ' The seven weekday flags follow the same rule: a null column means the day is not
            ' worked.
            If dr.IsNull("WorkMon") Then
                booking1.WorkMon = False
            Else
                booking1.WorkMon = CType(dr("WorkMon"), Boolean)
            End If
            If dr.IsNull("WorkTue") Then
                booking1.WorkTue = False
            Else
                booking1.WorkTue = CType(dr("WorkTue"), Boolean)
            End If
            If dr.IsNull("WorkWed") Then
                booking1.WorkWed = False
            Else
                booking1.WorkWed = CType(dr("WorkWed"), Boolean)
            End If
            If dr.IsNull("WorkThu") Then
                booking1.WorkThu = False
            Else
                booking1.WorkThu = CType(dr("WorkThu"), Boolean)
            End If
            If dr.IsNull("WorkFri") Then
                booking1.WorkFri = False
            Else
                booking1.WorkFri = CType(dr("WorkFri"), Boolean)
            End If
            If dr.IsNull("WorkSat") Then
                booking1.WorkSat = False
            Else
                booking1.WorkSat = CType(dr("WorkSat"), Boolean)
            End If
            If dr.IsNull("WorkSun") Then
                booking1.WorkSun = False
            Else
                booking1.WorkSun = CType(dr("WorkSun"), Boolean)
            End If
            booking1.RateId = dr("CandidateProvider").ToString
            If dr.IsNull("PayPlan") Then
                booking1.Payplan = 0
            Else
                booking1.Payplan = CInt(dr("PayPlan"))
            End If
            ' Tracking is reset only after every property has been assigned, and the handler is
            ' attached on the next line, so loading itself never records changes; the list must
            ' exist before the handler is attached because OnPropertyChanged adds to it.
            updatedFields = New List(Of String) 'Clear list
            AddHandler booking1.PropertyChanged, AddressOf OnPropertyChanged
            ' The table is disposed only on the success path.
            dt.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return booking1

    End Function

    ''' <summary>
    ''' Records each property name once, keeping first-change order; UpdateBooking writes fields in
    ''' this order.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If Not updatedFields.Contains(e.PropertyName) Then
            updatedFields.Add(e.PropertyName)
        End If
    End Sub


    ''' <summary>
    ''' New bookings are inserted and, when TextOperative is set, the operative is texted; existing
    ''' ones have only their changed fields written. Neither path clears updatedFields or changes
    ''' IsNew, so calling SaveData again repeats the same work. Returns False as soon as the save
    ''' step fails.
    ''' </summary>
    Public Function SaveData() As Boolean

        If booking1.IsNew Then
            If Not SaveNewBooking() Then
                Return False
            End If
            ' The text is sent only after a successful insert; ConfirmationTexts reports its own
            ' errors, so a failed text does not change the result.
            If booking1.TextOperative Then
                ConfirmationTexts()
            End If
        Else
            If Not UpdateBooking() Then
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Acts only when the Settings custom table has a row with Id 264; without it the function
    ''' reaches End Function and returns False. Shifts named free trial or perm equivalent days, in
    ''' any letter case, are not sent and count as success. Otherwise SendToTSP runs with a fresh
    ''' LogForm, which is shown after a failure, and after a success only when the setting's
    ''' BoolValue1 is true.
    ''' </summary>
    Public Function ManageTSP() As Boolean
        Dim dtSettings As DataTable = CType(Application.CustomTables, DataSet).Tables("Settings")
        Dim rows() As DataRow = dtSettings.Select("Id=264")
        If rows.Length > 0 Then
            Select Case Booking.Shift.ToLower
                Case "free trial", "perm equivalent days"
                    MessageBox.Show("This job type is not sent to Time Sheet Portal")
                    Return True
                Case Else
                    Dim lgFrm As New LogForm
                    If Not SendToTSP(lgFrm) Then
                        MessageBox.Show("Failed to send job to Time Sheet Portal")
                        lgFrm.ShowDialog()
                        lgFrm.Dispose()
                        Return False
                    Else
                        ' A null flag is written as False into the in-memory settings row so the
                        ' Boolean cast below cannot fail on DBNull.
                        If rows(0).IsNull("BoolValue1") Then
                            rows(0)("BoolValue1") = False
                        End If
                        If CType(rows(0)("BoolValue1"), Boolean) Then
                            lgFrm.ShowDialog()
                            lgFrm.Dispose()
                        Else
                            MessageBox.Show("Job successfully sent to Time Sheet Portal")
                        End If
                        Return True
                    End If
            End Select
        End If

    End Function

    ''' <summary>
    ''' Registers the booking on Time Sheet Portal in a fixed order: read approver and finance
    ''' manager, detect a shared commission, log in, make sure the client company exists, resolve or
    ''' create the approver, check consultant, worker and any commission consultant, add a rate,
    ''' then send the job. Later steps need the token and ids from earlier ones. Each failure writes
    ''' a message and progress flags to Logger.Logger and returns False; an exception is shown and
    ''' the function ends returning False.
    ''' </summary>
    Public Function SendToTSP(ByRef Logger As LogForm) As Boolean
        Dim ClientCompanyId As String = booking1.CompanyId
        Dim PayeUserId As String = booking1.UserId
        Dim AgencyWorkerId As String = booking1.OperativeId
        Dim JobId As String
        Dim SharedCommissionConsultantId As String = String.Empty
        Dim SharedCommissionConsultant As String = String.Empty
        Try
            ' The approver and finance manager belong to the pending contract whose id is the
            ' booking's PendingContractId, loaded from the ClientAccount column.
            Dim sqry As String = String.Format("Select ApproverId, FinanceManagerId From PendingContracts Where PendingId='{0}'", SqlText(Booking.PendingContractId))
            Dim dtApprover As DataTable = Application.DataService.DataServer.SQLQuery(sqry)
            If dtApprover.Rows.Count = 0 Then
                Logger.Logger.Message = "Error reading PendingContract for TSP data"
                Return False
            End If
            Dim FinanceMgrUserId As String = dtApprover.Rows(0)("FinanceManagerId").ToString
            Dim ApproverUserId As String = dtApprover.Rows(0)("ApproverId").ToString
            dtApprover.Dispose()
            ' Or evaluates both sides; a missing value in either column stops the send.
            If (String.IsNullOrEmpty(FinanceMgrUserId)) Or (String.IsNullOrEmpty(ApproverUserId)) Then
                Logger.Logger.Message = "Approver or Finance Manager Id not found"
                Return False
            End If
            Logger.Logger.FinanceManagerFound = True
            ' Finds the user account tied to the operative's Contacts row by Username. When that
            ' user differs, ignoring case, from the booking's Username, it is treated as a shared
            ' commission consultant. No matching row makes Rows(0) throw, which ends in the catch
            ' below.
            Dim dtSharedCommission As DataTable = Application.DataService.DataServer.SQLQuery(String.Format("SELECT Users.UserName, Users.UserId FROM Contacts INNER JOIN Users ON Contacts.UserName = Users.UserName Where ContactId='{0}'", SqlText(booking1.OperativeId)))
            Dim drSharedCommission As DataRow = dtSharedCommission.Rows(0)
            If Not String.Equals(drSharedCommission("Username").ToString.ToLower, booking1.Username.ToString.ToLower) Then
                SharedCommissionConsultantId = drSharedCommission("UserId").ToString
                SharedCommissionConsultant = drSharedCommission("Username").ToString
                Logger.Logger.IsCommissionSplit = True
            Else
                SharedCommissionConsultantId = String.Empty
            End If
            dtSharedCommission.Dispose()
            Dim portalLogin As New TSPLogIn
            ' A Nothing token is treated as a failed connection; the token is kept in the field
            ' for the calls that follow.
            token = portalLogin.Login()
            If token Is Nothing Then
                Logger.Logger.Message = "Failed to connect to Time Sheet Portal"
                Return False
            Else
                Logger.Logger.Login = True
            End If
            Dim CheckClientCompany As New TSPCheckClientCompany
            Dim StatusCode As Integer
            StatusCode = CheckClientCompany.CheckClientCompany(token, ClientCompanyId)
            ' Status 0 stops the send, 1 means the company already exists, 2 creates it with the
            ' finance manager's id; any other value passes through with neither flag set.
            Select Case StatusCode
                Case 0
                    Logger.Logger.Message = "Services record for TSP not found"
                    Return False
                Case 1
                    Logger.Logger.ClientCompanyOnTSP = True
                Case 2
                    Logger.Logger.ClientCompanyOnTSP = False
                    If Not CheckClientCompany.CreateClientCompany(token, ClientCompanyId, FinanceMgrUserId) Then
                        Return False
                    End If
                    Logger.Logger.ClientCompanyCreated = True
            End Select
            Dim CheckPersonnel As New TSPCheckPersonnel
            Dim Approver As Approver
            ' Resolves the approver. A lookup by user id that finds an approver for a different
            ' client code is discarded. If the id is not found, a lookup by e-mail that succeeds
            ' replaces the id with the portal's UserCode and also discards the result. So
            ' CreateApprover runs in every case except a direct hit for this company.
            Approver = CheckPersonnel.GetApprover(token, ApproverUserId)
            If Approver IsNot Nothing Then
                Logger.Logger.ApproverOnTSP = True
                If Not String.Equals(booking1.CompanyId, Approver.ClientCode) Then
                    Approver = Nothing
                End If
            Else
                Approver = CheckPersonnel.GetApproverByEmail(token, ApproverUserId)
                If Approver IsNot Nothing Then
                    ApproverUserId = Approver.UserCode
                    Approver = Nothing
                End If
            End If
            If Approver Is Nothing Then
                Approver = CheckPersonnel.CreateApprover(token, ApproverUserId, ClientCompanyId)
                If Approver Is Nothing Then
                    Logger.Logger.Message = "Failed to create Approver on TSP"
                    Return False
                Else
                    Logger.Logger.ApproverCreated = True
                End If
            End If
            'Check consultant
            Dim Consultant As User = CheckPersonnel.CheckPersonnel(token, PayeUserId)
            ' The consultant checked is the logged-in user held in the booking's UserId, not the
            ' stored Username.
            If Consultant Is Nothing Then
                Logger.Logger.Message = "Consultant is not on TSP - please add"
                Logger.Logger.ConsultantOnTSP = False
                Return False
            Else
                Logger.Logger.ConsultantOnTSP = True
            End If
            'Check Worker
            Dim AgencyWorker As User = CheckPersonnel.CheckPersonnel(token, AgencyWorkerId)
            If AgencyWorker Is Nothing Then
                Logger.Logger.Message = "Teacher is not on TSP - please add"
                Logger.Logger.OperativeOnTSP = False
                Return False
            Else
                Logger.Logger.OperativeOnTSP = True
            End If
            'Check shared commission consultant
            Dim CommissionConsultant As User = Nothing
            ' Only set when a shared commission was detected above; otherwise CommissionConsultant
            ' stays Nothing and is passed to SendJob as Nothing.
            If Not String.IsNullOrEmpty(SharedCommissionConsultantId) Then
                Logger.Logger.Message = "Commission split with " & SharedCommissionConsultant
                CommissionConsultant = CheckPersonnel.CheckPersonnel(token, SharedCommissionConsultantId)
                If CommissionConsultant Is Nothing Then
                    Logger.Logger.Message = SharedCommissionConsultant & " is not on TSP for commission split - please add"
                    Logger.Logger.SharedCommissionConsultantOnTSP = False
                    Return False
                Else
                    Logger.Logger.SharedCommissionConsultantOnTSP = True
                End If
            End If
            Dim AddRate As New TSPRate
            ' A Nothing rate id stops the send; otherwise the id is passed to SendJob below.
            Dim RateId As String = AddRate.AddRate(token, booking1)
            If RateId Is Nothing Then
                Logger.Logger.Message = "Failed to create rate record on TSP"
                Return False
            Else
                Logger.Logger.RateAppliedOrCreatedOnTSP = True
            End If
            'Create RS Job
            Dim Job As New TSPJob
            If Job.SendJob(token, RateId, Approver, booking1, CommissionConsultant) Then
                Logger.Logger.Message = "Job created on TSP"
                Logger.Logger.JobCreated = True
            Else
                Logger.Logger.Message = "Failed to create job on TSP"
                Logger.Logger.JobCreated = False
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Error in TSP update " & ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Mails a booking confirmation built from a template. When the template path contains client
    ''' in any letter case, the mail goes to the client with the operative's photo, vetting fields,
    ''' attachments and an optional filled-in assignment statement; otherwise it goes to the
    ''' operative, with a timesheet when setting 162 exists. Both branches then add the same
    ''' address, rate and weekday merge fields and send. Temporary copies of the template and photo
    ''' are deleted in Finally, also after an early Exit Sub.
    ''' </summary>
    Public Sub SendConfirmationEMail(ByVal fileName As String, ByVal assignmentTemplateFile As String)

        Dim tempFile1 As String = Nothing
        Dim imageFile As String = Nothing
        Try
            ' Attachments of type 45 belonging to the operative; the first one found, if any, is
            ' copied to a temp file and used as the mail image.
            Dim strSQL As String = "Select Ref From Attachments where Id='{0}' AND AttachmentType=45 "
            Dim dtImage As DataTable
            Cursor.Current = Cursors.WaitCursor
            ' A Nothing result is treated as a missing template and ends the method before
            ' anything is sent.
            tempFile1 = Application.FileServer.ToTempFile(fileName)
            If tempFile1 Is Nothing Then
                MessageBox.Show("Cannot Find template file")
                Exit Sub
            End If
            Dim oEmail As Object
            Dim operativeName As String = "No Name"
            ' Supply-room installations take the name from the cached CandidateDetails, loading it
            ' once; others read DisplayName from Contacts.
            If Application.Settings.IsSupplyRoom Then
                If details Is Nothing Then
                    details = New CandidateDetails(Booking.OperativeId)
                End If
                operativeName = details.CandidateName
            Else
                operativeName = Application.DataService.DataServer.GetItem("Contacts", booking1.OperativeId, "DisplayName")
            End If
            ' Loaded once per model for the client; if the client has no Contacts row the table is
            ' empty and the address merge fields are skipped below.
            If dtAddress Is Nothing Then
                dtAddress = Application.DataService.DataServer.SQLQuery(String.Format("Select Address1, Address2, Address3, City, Postcode From Contacts Where ContactId='{0}'", SqlText(booking1.ClientId)))
            End If
            ' oEmail is late bound, so its members are resolved at run time; a misnamed member
            ' fails only when reached, and the lower-case stringitems.add below still binds
            ' because VB late binding ignores case.
            oEmail = Application.Factory.GetEmailDocuments()
            With oEmail
                .Filename = tempFile1
                .Subject = "Booking Confirmation"
                .StringItems.Add("StartDate", Booking.StartDate.ToString("dd MMM yyyy"))
                .StringItems.Add("EndDate", Booking.EndDate.ToString("dd MMM yyyy"))
            End With
            ' Contains matches anywhere in the path, so a folder name containing client also
            ' selects this branch.
            If fileName.ToLower.Contains("client") Then
                Dim recipientID As String = booking1.ClientId
                Dim address As String
                address = Application.DataService.DataServer.GetItem("Contacts", booking1.ClientId, "Email")
                ' A client without an e-mail address stops the method with no mail and no log
                ' entry.
                If String.IsNullOrEmpty(address) Then
                    MessageBox.Show("Client does not have an email address")
                    Exit Sub
                End If
                oEmail.Recipients.add(booking1.ClientId, address.ToString)
                dtImage = Application.DataService.DataServer.SQLQuery(String.Format(strSQL, SqlText(booking1.OperativeId)))
                If dtImage.Rows.Count > 0 Then
                    imageFile = Application.FileServer.ToTempFile(dtImage.Rows(0).Item(0).ToString)
                    oEmail.ImageFileName = imageFile
                End If

                ' details is always loaded here because the same setting loaded it near the top.
                If Application.Settings.IsSupplyRoom Then
                    With details
                        oEmail.StringItems.Add("BarredListIssueDate", .BarredListIssueDate)
                        oEmail.StringItems.Add("DBSNo", .DBSNo)
                        oEmail.StringItems.Add("DBSIssueDate", .DBSIssueDate.ToString("dd MMM yyyy"))
                        oEmail.StringItems.Add("DBSUpdateCheck", .DBSUpdateCheck)
                        oEmail.StringItems.Add("DBSComments", .DBSComments)
                        oEmail.StringItems.Add("CandidateNo", details.CandidateNo.ToString)
                        oEmail.StringItems.Add("DoB", .DoB)
                        oEmail.StringItems.Add("JobTitle", .JobTitle)
                        oEmail.StringItems.Add("DFENo", .DFENo)
                        oEmail.StringItems.Add("DFECheck", .DFECheck)
                        oEmail.stringitems.add("OverseasPoliceClearance", .OverseasPoliceCheck)
                        oEmail.StringItems.Add("IdCheckDate", .IdCheckDate)
                        oEmail.StringItems.Add("IdCheckRef", .IdCheckRef)
                        oEmail.StringItems.Add("RightToWorkCheckDate", .RightToWorkCheckDate)
                        oEmail.StringItems.Add("RightToWorkRef", .RightToWorkRef)
                        oEmail.StringItems.Add("UpdateServiceCheckDate", .UpdateServiceCheckDate)
                        oEmail.StringItems.Add("BarredCheckIssueDate", .BarredCheckIssueDate)
                        oEmail.StringItems.Add("OverseasPoliceCheckDate", .OverseasPoliceCheckDate)
                        oEmail.StringItems.Add("TeacherCheckDate", .TeacherCheckDate)
                        oEmail.StringItems.Add("TeacherCheckRef", .TeacherCheckRef)
                        oEmail.StringItems.Add("ChildCareDisqualificationDate", .ChildCareDisqualificationDate)
                        oEmail.StringItems.Add("ProhibitedProfessionCheckDate", .ProhibitedProfessionCheckDate)
                    End With
                End If

                ' An e-mail object without ContactId or AddAttachmentType throws under late
                ' binding; the catch only shows a status message, so the mail still goes without
                ' those attachments.
                Try
                    oEmail.ContactId = Booking.OperativeId
                    oEmail.AddAttachmentType(54)
                    oEmail.AddAttachmentType(55)
                Catch ex As Exception
                    Application.ShowStatus(Me, "Please update the RS Client program to include Attachments in email.")
                End Try
                ' The log entry is written before Send, so it exists even if sending later fails.
                Controller.SMSLog(booking1.ClientId, "Booking Confirmation for " & booking1.Operative & " for " & booking1.Description, "See Outlook Sent folder")
                Dim tempFileName As String
                ' The assignment statement is optional; its template is copied to a temp file,
                ' filled by AssignmentSubs and attached, and AssignmentSubs leaves it unchanged
                ' when details was never loaded.
                If Not String.IsNullOrEmpty(assignmentTemplateFile) Then
                    tempFileName = Application.FileServer.ToTempFile(assignmentTemplateFile)
                    If tempFileName Is Nothing Then
                        MessageBox.Show("Cannot find assignment statement template file")
                        Exit Sub
                    End If
                    AssignmentSubs(tempFileName)
                    oEmail.AttachLocalFile(tempFileName)
                End If
            Else
                Dim candidateId As String = booking1.OperativeId
                Dim EmailAddress As String = Application.DataService.DataServer.GetItem("Contacts", booking1.OperativeId, "Email")
                oEmail.Recipients.add(booking1.OperativeId, EmailAddress.ToString)
                ' Text recorded in the SMS log for the operative together with the subject line.
                Dim messageText As String = "Client name: " & Booking.DisplayName & Environment.NewLine & "PayRate: " & Booking.PayRate.ToString("c") & Environment.NewLine & _
                                            "Work Hours: " & Booking.WorkHours
                Controller.SMSLog(booking1.OperativeId, "Confirmation of Booking at " & Booking.CompanyName, messageText)
                Dim dtCustomSettings As DataTable = CType(Application.CustomTables, DataSet).Tables("Settings")
                ' Only the presence of a Settings row with Id 162 is checked; its values are not
                ' read.
                Dim rows() As DataRow = dtCustomSettings.Select("Id=162")
                If rows.Length > 0 Then
                    oEmail.AddTimesheet = True
                End If
                Dim tempFileName As String
                If Not String.IsNullOrEmpty(assignmentTemplateFile) Then
                    tempFileName = Application.FileServer.ToTempFile(assignmentTemplateFile)
                    If tempFileName Is Nothing Then
                        MessageBox.Show("Cannot find assignment statement template file")
                        Exit Sub
                    End If
                    AssignmentSubs(tempFileName)
                    oEmail.AttachLocalFile(tempFileName)
                End If
            End If
            If dtAddress.Rows.Count > 0 Then
                oEmail.StringItems.Add("Address1", dtAddress.Rows(0)("Address1").ToString)
                oEmail.StringItems.Add("Address2", dtAddress.Rows(0)("Address2").ToString)
                oEmail.StringItems.Add("Address3", dtAddress.Rows(0)("Address3").ToString)
                oEmail.StringItems.Add("City", dtAddress.Rows(0)("City").ToString)
                oEmail.StringItems.Add("Postcode", dtAddress.Rows(0)("Postcode").ToString)
                oEmail.StringItems.Add("ClientPostcode", dtAddress.Rows(0)("Postcode").ToString)
            End If

            oEmail.StringItems.Add("CompanyName", Booking.CompanyName)
            oEmail.StringItems.Add("Company", Booking.CompanyName)
            oEmail.StringItems.Add("ClientName", Booking.DisplayName)
            oEmail.StringItems.Add("WorkHours", Booking.WorkHours)
            ' The first name is the text before the first space, or the whole name when it has
            ' no space. The same applies to ClientFirstName below.
            oEmail.StringItems.Add("CandidateFirstName", operativeName.Split(" "c)(0))

            oEmail.StringItems.Add("ChargeRate", Booking.ChargeRate.ToString("c"))
            oEmail.StringItems.Add("Role", Booking.Description)
            oEmail.StringItems.Add("CandidateName", operativeName)
            oEmail.StringItems.Add("ClientFirstName", booking1.DisplayName.Split(" "c)(0))
            oEmail.StringItems.Add("TerminationPeriod", Booking.TerminationPeriod)
            oEmail.StringItems.Add("SiteName", Booking.SiteName)
            oEmail.StringItems.Add("Currency", Booking.Currency)
            oEmail.StringItems.Add("Username", Booking.Username)
            ' Margin is charge minus pay rate, for example 30.00 minus 22.41 gives 7.59, formatted
            ' as currency in the current culture.
            oEmail.StringItems.Add("Margin", (booking1.ChargeRate - booking1.PayRate).ToString("c"))
            oEmail.StringItems.Add("Health/Safety", Booking.Notes)
            If details IsNot Nothing Then
                oEmail.StringItems.Add("SafeGuardingTrainingIssueDate", details.SafeGuardingTrainingIssueDate)
            End If
            ' PayRate and HolidayRate split the stored rate: with 22.414, PayRate gives 20.00 and
            ' HolidayRate 20.00 × 0.1207 = 2.414, so the two add back to the stored figure shown
            ' as TotalRate, subject to rounding in the currency format.
            oEmail.StringItems.Add("PayRate", PayRate(booking1.PayRate).ToString("c"))
            oEmail.StringItems.Add("HolidayRate", (Convert.ToDouble(PayRate(booking1.PayRate)) * 0.1207).ToString("c"))
            oEmail.StringItems.Add("TotalRate", (booking1.PayRate).ToString("c"))
            Dim s As String
            ' Each weekday field gets its short name when worked and a single space otherwise, so
            ' the placeholder is still replaced on days not worked.
            If booking1.WorkMon Then s = "Mon" Else s = " "
            oEmail.StringItems.Add("Mon", s)
            If booking1.WorkTue Then s = "Tue" Else s = " "
            oEmail.StringItems.Add("Tue", s)
            If booking1.WorkWed Then s = "Wed" Else s = " "
            oEmail.StringItems.Add("Wed", s)
            If booking1.WorkThu Then s = "Thu" Else s = " "
            oEmail.StringItems.Add("Thu", s)
            If booking1.WorkFri Then s = "Fri" Else s = " "
            oEmail.StringItems.Add("Fri", s)
            If booking1.WorkSat Then s = "Sat" Else s = " "
            oEmail.StringItems.Add("Sat", s)
            If booking1.WorkSun Then s = "Sun" Else s = " "
            oEmail.StringItems.Add("Sun", s)
            oEmail.Send()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If tempFile1 IsNot Nothing Then
                File.Delete(tempFile1)
            End If
            If imageFile IsNot Nothing Then
                File.Delete(imageFile)
            End If
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Removes the 112.07 factor from a rate: rate / 112.07 × 100, so 112.07 becomes 100.00 and
    ''' 22.414 becomes 20.00. The Double literals make the division run in Double, and the result is
    ''' converted back to Decimal on return.
    ''' </summary>
    Private Function PayRate(ByVal rate As Decimal) As Decimal
        Return rate / 112.07 * 100.00
    End Function
    ''' <summary>
    ''' Opens the given file in a hidden Word instance, visits every field, reads the selected field
    ''' text, strips its first and last characters to get a placeholder name and types the matching
    ''' booking, candidate or client value over it, then saves. Unknown names are left as they are.
    ''' Needs details loaded; while it is Nothing the file is returned untouched.
    ''' </summary>
    Private Sub AssignmentSubs(ByVal filename As String)
        'Replaces the fields in the Word template document with the booking data
        Dim appWord As Word.Application = Nothing
        Dim oDoc As Word.Document = Nothing
        Dim oSel As Word.Selection
        Dim str As String
        Try
            If details Is Nothing Then
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Starts a Word instance through its COM ProgID, which needs Word installed; the
            ' document is then opened with Word kept invisible.
            appWord = CType(Activator.CreateInstance(Type.GetTypeFromProgID("Word.Application")), Word.Application)
            appWord.Visible = False
            With appWord.Documents
                oDoc = .Open(filename)
            End With
            oDoc.Activate()
            str = ""
            If oDoc.Fields.Count > 0 Then
                ' The fields are copied to a list first because typing over a selection replaces
                ' the field, which changes oDoc.Fields while it is being walked.
                For Each afield As Word.Field In oDoc.Fields.Cast(Of Word.Field).ToList()
                    afield.Select()
                    oSel = oDoc.Application.Selection
                    If Not String.IsNullOrEmpty(oSel.Text) Then
                        If oSel.Type = Word.WdSelectionType.wdSelectionNormal Then
                            ' Text shorter than three characters cannot hold a name between the
                            ' two stripped characters.
                            If oSel.Text.Length < 3 Then
                                Continue For
                            End If
                            ' Drops the first and last characters: a seven-character selection
                            ' yields its five middle characters as the name compared below.
                            str = oSel.Text.Substring(1, oSel.Text.Length - 2)
                            Select Case str
                                Case "CandidateName"
                                    oSel.TypeText(details.CandidateName)
                                Case "CandidateAddress"
                                    ' The address lines are separated with new lines and the block
                                    ' ends with one, before any postcode field.
                                    oSel.TypeText(details.Address1.ToString & Environment.NewLine & details.Address2.ToString & Environment.NewLine & details.City.ToString & Environment.NewLine)
                                Case "CandidatePostcode"
                                    oSel.TypeText(details.CandidatePostcode)
                                Case "CompanyName"
                                    oSel.TypeText(Booking.CompanyName)
                                Case "StartDate"
                                    oSel.TypeText(Booking.StartDate.ToString("dd MMM yyyy"))
                                Case "EndDate"
                                    oSel.TypeText(Booking.EndDate.ToString("dd MMM yyyy"))
                                Case "Role"
                                    oSel.TypeText(details.JobTitle)
                                Case "Health/Safety"
                                    oSel.TypeText(Booking.Notes)
                                Case "Address1"
                                    ' The client address comes from dtAddress, which
                                    ' SendConfirmationEMail loads before calling this; an empty
                                    ' table types an empty string so the field is still replaced.
                                    If dtAddress.Rows.Count > 0 Then
                                        oSel.TypeText(dtAddress.Rows(0)("Address1").ToString & Environment.NewLine & dtAddress.Rows(0)("Address2").ToString & Environment.NewLine & dtAddress.Rows(0)("City").ToString)
                                    Else
                                        oSel.TypeText("")
                                    End If
                                Case "ClientPostcode"
                                    If dtAddress.Rows.Count > 0 Then
                                        oSel.TypeText(dtAddress.Rows(0)("Postcode").ToString)
                                    Else
                                        oSel.TypeText("")
                                    End If
                                Case "Hours"
                                    ' Empty shift hours are typed as nothing, so the field is
                                    ' replaced by blank text.
                                    If String.IsNullOrEmpty(Booking.ShiftHours) Then
                                        Booking.ShiftHours = ""
                                    End If
                                    oSel.TypeText(Booking.ShiftHours)
                                Case "Rate"
                                    ' Rate and TotalRate both show the full stored pay rate;
                                    ' PayRate and HolidayRate show the split computed by the
                                    ' PayRate function.
                                    oSel.TypeText(booking1.PayRate.ToString("c2"))
                                Case "HolidayRate"
                                    oSel.TypeText((Convert.ToDouble(PayRate(booking1.PayRate)) * 0.1207).ToString("c"))
                                Case "TotalRate"
                                    oSel.TypeText(booking1.PayRate.ToString("c"))
                                Case "PayRate"
                                    oSel.TypeText(PayRate(booking1.PayRate).ToString("c"))
                                Case "ClientName"
                                    oSel.TypeText(Booking.ClientName)
                                Case "ChargeRate"
                                    oSel.TypeText(booking1.ChargeRate.ToString("c"))
                            End Select
                        End If
                    End If
                Next
                ' The document is saved only when it had fields.
                oDoc.Save()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If oDoc IsNot Nothing Then
                ' The casts to _Document and _Application pick the Close and Quit methods rather
                ' than the Word events of the same names. Word is quit whenever it was started.
                CType(oDoc, Word._Document).Close()
            End If
            If appWord IsNot Nothing Then
                CType(appWord, Word._Application).Quit()
            End If
            Cursor.Current = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Saves a booking not yet in the database. The first block fills Nothing properties with
    ''' defaults, requires a ContractId, inserts the key columns and fills the rest with six updates
    ''' keyed by ContractId. The second block adds a rate instance, books the selected availability,
    ''' deletes availability the booking replaces and writes a journal entry. An exception in either
    ''' block, or a failed availability update, returns False; the Contracts2 row from the first
    ''' block is left in place.
    ''' </summary>
    Private Function SaveNewBooking() As Boolean
        Try

            ' A missing booking only shows a message; the next line then throws and the catch
            ' returns False.
            If booking1 Is Nothing Then
                MsgBox("Booking nothing")
            End If

            If booking1.Notes Is Nothing Then
                booking1.Notes = ""
            End If

            ' For value types, = Nothing compares with the type's default: a Date at its minimum
            ' becomes today, and Decimal checks match zero. For Booleans = Nothing is the same as
            ' = False, so those checks only reassign False.
            If booking1.StartDate = Nothing Then
                booking1.StartDate = Date.Today
            End If

            If booking1.EndDate = Nothing Then
                booking1.EndDate = Date.Today
            End If

            If booking1.KeySkill1 Is Nothing Then
                booking1.KeySkill1 = ""
            End If

            If booking1.KeySkill2 Is Nothing Then
                booking1.KeySkill2 = ""
            End If
            If booking1.SiteName Is Nothing Then
                booking1.SiteName = ""
            End If
            If booking1.PendingContractId Is Nothing Then
                booking1.PendingContractId = ""
            End If
            If booking1.SiteReference Is Nothing Then
                booking1.SiteReference = ""
            End If
            If booking1.PayRollNo Is Nothing Then
                booking1.PayRollNo = ""
            End If
            If booking1.PAYE Is Nothing Then
                booking1.PAYE = ""
            End If
            If booking1.ShiftId Is Nothing Then
                booking1.ShiftId = ""
            End If
            If booking1.ContractType Is Nothing Then
                booking1.ContractType = ""
            End If
            If booking1.TerminationPeriod Is Nothing Then
                booking1.TerminationPeriod = ""
            End If
            If booking1.WorkHours Is Nothing Then
                booking1.WorkHours = ""
            End If
            If booking1.ShiftHours Is Nothing Then
                booking1.ShiftHours = ""
            End If
            If booking1.SocialSecurityNo Is Nothing Then
                booking1.SocialSecurityNo = ""
            End If
            If booking1.CustomerOrderNo Is Nothing Then
                booking1.CustomerOrderNo = ""
            End If
            If booking1.EstimatedValue = Nothing Then
                booking1.EstimatedValue = 0.0D
            End If
            If booking1.RateId Is Nothing Then
                booking1.RateId = ""
            End If
            If booking1.VATExempt = Nothing Then
                booking1.VATExempt = False
            End If
            If booking1.VATNo Is Nothing Then
                booking1.VATNo = ""
            End If
            If booking1.Currency Is Nothing Then
                booking1.Currency = ""
            End If
            If booking1.RegDate = Nothing Then
                booking1.RegDate = Date.Today
            End If
            If booking1.OperativeId Is Nothing Then
                booking1.OperativeId = ""
            End If
            ' ContractId is the only required value; every statement below locates the row by it.
            If booking1.ContractId Is Nothing Then
                MsgBox("ContractId is nothing")
                Return False
            End If
            If booking1.WorkSat = Nothing Then
                booking1.WorkSat = False
            End If
            If booking1.WorkSun = Nothing Then
                booking1.WorkSun = False
            End If
            If booking1.ChargeRate = Nothing Then
                booking1.ChargeRate = 0.0D
            End If
            If booking1.PayRate = Nothing Then
                booking1.PayRate = 0D
            End If
            ' A booking with no shift is saved as Daily.
            If booking1.Shift Is Nothing Then
                booking1.Shift = "Daily"
            End If
            ' The insert creates the row with key columns only; N marks the two name literals as
            ' Unicode, and those names are quote-escaped inline the same way SqlText does.
            ' IsLocked goes to IsExtension, matching GetContract.
            Dim strSQL As String = "Insert Into Contracts2 (ContractId, CompanyName, CompanyId, ClientId, DisplayName, IsExtension, Sector) 
                                                     Values ('{0}',N'{1}','{2}','{3}',N'{4}','{5}','{6}')"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.ContractId), booking1.CompanyName.Replace("'", "''"), SqlText(booking1.CompanyId.ToString), SqlText(booking1.ClientId.ToString), booking1.DisplayName.ToString.Replace("'", "''"), Booking.IsLocked.ToString, SqlText(Booking.Sector.ToString)))
            ' Dates go in as yyyy-MM-dd and PayPlan as an unquoted number; Export is set to True
            ' on every new booking.
            strSQL = "Update Contracts2 Set StartDate='{0}', EndDate='{1}',PurchaseRef='{2}',Location='{3}',Username='{4}', PayPlan={5}, Export='True'
                                                Where ContractId='{6}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, booking1.StartDate.ToString("yyyy-MM-dd"), booking1.EndDate.ToString("yyyy-MM-dd"), SqlText(booking1.PurchaseRef.ToString), SqlText(booking1.Location.ToString), SqlText(booking1.Username.ToString), booking1.Payplan.ToString, SqlText(booking1.ContractId)))
            If booking1.Notes Is Nothing Then
                MsgBox("Notes Nothing")
            End If
            ' Placeholders are out of order: {4} is the ContractId and {5} the PendingContractId
            ' written to ClientAccount, which the next statement writes again with the same value.
            strSQL = "Update Contracts2 Set Description='{0}', Notes='{1}', ReportTo='{2}', InvoicesTo='{3}', ClientAccount='{5}' Where ContractId='{4}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.Description.ToString), SqlText(booking1.Notes), SqlText(booking1.ReportTo), SqlText(booking1.InvoicesTo), SqlText(booking1.ContractId), SqlText(booking1.PendingContractId)))
            strSQL = "Update Contracts2 Set SiteName='{0}',ClientAccount='{1}',SiteReference='{2}',OperativeId='{3}' Where ContractId='{4}' "
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.SiteName.ToString), SqlText(booking1.PendingContractId.ToString), SqlText(booking1.SiteReference.ToString), SqlText(booking1.OperativeId.ToString), SqlText(booking1.ContractId)))
            ' Sat and Sun use {1} and {2}, ContractId {3}, and the other weekdays {4} to {8}; the
            ' argument list follows that order. Booleans are written as the text True or False.
            strSQL = "Update Contracts2 Set PayRollNo='{0}', WorkMon='{4}', WorkTue='{5}', WorkWed='{6}', WorkThu='{7}', WorkFri='{8}', WorkSat='{1}', WorkSun='{2}' Where ContractId='{3}' "
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.PayRollNo.ToString), booking1.WorkSat.ToString, booking1.WorkSun.ToString, SqlText(booking1.ContractId), booking1.WorkMon.ToString, booking1.WorkTue.ToString, booking1.WorkWed.ToString, booking1.WorkThu.ToString, booking1.WorkFri.ToString))
            strSQL = "Update Contracts2 Set PAYE='{0}', ShiftId='{1}', ContractType='{2}',RegDate='{3}', NominalCode='{4}' Where ContractId='{5}' "
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.PAYE.ToString), SqlText(booking1.ShiftId), SqlText(booking1.ContractType), booking1.RegDate.ToString("yyyy-MM-dd"), SqlText(booking1.TerminationPeriod), SqlText(booking1.ContractId)))
            strSQL = "Update Contracts2 Set WorkHours='{0}', ShiftTimes='{1}', KeySkill1='{2}', KeySkill2='{3}', ChargeRate={4}, PayRate={5} Where ContractId='{6}' "
            ' Rates use the invariant culture so the decimal separator is a point, for example
            ' 22.5 and never 22,5 under a comma culture, which would break the numeric SQL
            ' literal.
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.WorkHours), SqlText(booking1.ShiftHours), SqlText(booking1.KeySkill1), SqlText(booking1.KeySkill2), booking1.ChargeRate.ToString(System.Globalization.CultureInfo.InvariantCulture), booking1.PayRate.ToString(System.Globalization.CultureInfo.InvariantCulture), SqlText(booking1.ContractId)))
            strSQL = "Update Contracts2 Set Comments='{0}', Segment='{1}',Shift='{2}', EstimatedValue={3}, 
                                                            CandidateProvider='{4}', VATExempt='{5}',VATNo='{6}',Currency='{7}',UserId='{9}' Where ContractId='{8}'"
            ' {9} is the UserId and {8} the ContractId; EstimatedValue is formatted with the
            ' invariant culture for the same reason as the rates.
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.SocialSecurityNo), SqlText(booking1.CustomerOrderNo), SqlText(booking1.Shift), booking1.EstimatedValue.ToString(System.Globalization.CultureInfo.InvariantCulture), SqlText(booking1.RateId), booking1.VATExempt.ToString, SqlText(booking1.VATNo), SqlText(booking1.Currency), SqlText(booking1.ContractId), SqlText(booking1.UserId.ToString)))
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            MessageBox.Show("SaveNewBooking " & ex.ToString)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Called with the booking's start date; it adds nothing when start and end fall in the
            ' same week.
            CreateRateInstance(Booking.StartDate)
            ' Availability is updated after the contract row exists; a failure here reports the
            ' booking as not saved and returns False, but the Contracts2 row written above
            ' remains.
            If Not UpdateAvailability() Then
                MessageBox.Show("Booking NOT saved")
                Return False
            End If
            ' Availability ids listed on the booking as replaced are deleted only after the new
            ' booked records exist.
            For Each availabilityId As String In booking1.ReplacedAvailabilityIds
                Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Availability Where AvailabilityId='{0}'", SqlText(availabilityId)))
            Next

            ' The journaliser is cleared so only this entry, of type 36, is saved with the
            ' contract id, client and operative.
            Controller.Journaliser1.Clear()
            Dim jrnl As Journal = Controller.Journaliser1.NewJournalEntry(36)
            jrnl.Text = booking1.ContractId
            jrnl.EntityId = booking1.ClientId
            jrnl.Name = booking1.OperativeId
            Controller.Journaliser1.Save()
            MessageBox.Show("Booking saved")
            Return True
        Catch ex As Exception
            MessageBox.Show("SaveNewBooking2 " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Reached only when the second block throws.
        Return False
    End Function

    ''' <summary>
    ''' Records the booking's current charge and pay rates in RateInstances from the start of the
    ''' week containing the given date. Bookings that start and end in the same week number get no
    ''' row. Any row already stored for this contract and date is deleted first, so calling it twice
    ''' for the same week leaves a single row.
    ''' </summary>
    Private Sub CreateRateInstance(ByVal startDate As DateTime)
        Try
            ' The delete matches rows whose StartDate is exactly midnight of that day; the insert
            ' below writes the date with no time part.
            Dim strSQL As String = "Delete From RateInstances where ContractId='{0}' AND StartDate ='{1}T00:00:00'"
            Dim insertSQL As String = "Insert Into RateInstances (RateInstanceId, ContractId,StartDate,ChargeRate, PayRate) Values('{0}','{1}','{2}',{3},{4})"
            ' Six days before the controller's week ending for the date, which is the first day of
            ' that week.
            Dim weekEnding As DateTime = Controller.GetWeekEnding(startDate).AddDays(-6)
            ' Week numbers from GetWeekNumber are compared; a Tuesday-to-Friday booking within one
            ' week has equal numbers and returns here.
            If GetWeekNumber(Booking.StartDate) = GetWeekNumber(Booking.EndDate) Then
                Return
            End If
            Cursor.Current = Cursors.WaitCursor
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(Booking.ContractId), weekEnding.ToString("yyyy-MM-dd")))
            ' The invariant culture in String.Format keeps a point as the decimal separator in the
            ' two rates; the new row gets its key from Application.Factory.GetStringKey.
            Application.DataService.Datasave.SQLNonQuery(String.Format(System.Globalization.CultureInfo.InvariantCulture, insertSQL, Application.Factory.GetStringKey, SqlText(Booking.ContractId), weekEnding.ToString("yyyy-MM-dd"), Booking.ChargeRate, Booking.PayRate))

        Catch ex As Exception
            MessageBox.Show("Create Rate Instance " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Week of the year under the current culture's calendar, with weeks starting Monday and week 1
    ''' being the first with at least four days in the new year.
    ''' </summary>
    Private Function GetWeekNumber(ByVal dt As DateTime) As Integer
        Dim cal As System.Globalization.Calendar = _
            System.Globalization.CultureInfo.CurrentCulture.Calendar
        Return cal.GetWeekOfYear(dt, System.Globalization.CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)
    End Function

    ''' <summary>
    ''' Writes each recorded field with its own UPDATE, in first-change order, using the same column
    ''' mapping as GetContract. The first statement that reports failure returns False, leaving
    ''' earlier fields written. When a rate or the estimated value changed, a rate instance is added
    ''' for the controller's current week. updatedFields is not cleared afterwards.
    ''' </summary>
    Private Function UpdateBooking() As Boolean
        Dim rateChanged As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            If updatedFields Is Nothing Then
                Return True
            End If
            If updatedFields.Count = 0 Then
                Return True 'nothing to change
            End If

            ' A property name not matched by a Case below is written to a column of the same name.
            For Each fieldName As String In updatedFields
                Select Case fieldName
                    Case "StartDate", "EndDate"
                        ' Reflection reads the Date property named by fieldName; the date is
                        ' stored as yyyy-MM-dd.
                        Dim updateValue As Date = CType(booking1.GetType().GetProperty(fieldName, GetType(Date)).GetValue(booking1, Nothing), Date)
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set {0}='{1}' Where ContractId='{2}'", fieldName, updateValue.ToString("yyyy-MM-dd"), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "PayRate", "ChargeRate", "EstimatedValue"
                        ' The value is formatted with the invariant culture, so a decimal such as
                        ' 22.5 is written with a point and unquoted.
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format(System.Globalization.CultureInfo.InvariantCulture, "Update Contracts2 Set {0}={1} Where ContractId='{2}'", fieldName, booking1.GetType().GetProperty(fieldName).GetValue(booking1, Nothing), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                        rateChanged = True

                    Case "Notes"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set Notes='{0}' Where ContractId='{1}'", SqlText(booking1.Notes), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "ShiftHours"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set ShiftTimes='{0}' Where ContractId='{1}'", SqlText(booking1.ShiftHours), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "RateId"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set CandidateProvider='{0}' Where ContractId='{1}'", SqlText(booking1.RateId), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "PayPlan"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set PayPlan={0} Where ContractId='{1}'", booking1.Payplan, SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "VATExempt"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set VATExempt='{0}' Where ContractId='{1}'", booking1.VATExempt, SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "TerminationPeriod"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set NominalCode='{0}' Where ContractId='{1}'", SqlText(booking1.TerminationPeriod), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case "SocialSecurityNo"
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set Comments='{0}' Where ContractId='{1}'", SqlText(booking1.SocialSecurityNo), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                    Case Else
                        ' Property name and column name must match here; the value is written as
                        ' text from ToString, and a property that is Nothing makes ToString throw,
                        ' which ends in the catch and returns False.
                        If Not Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contracts2 Set {0}='{1}' Where ContractId='{2}'", fieldName,
                                                                                      SqlText(booking1.GetType().GetProperty(fieldName).GetValue(booking1, Nothing).ToString), SqlText(booking1.ContractId))) Then
                            Return False
                        End If
                End Select

            Next
            If rateChanged Then
                ' The argument is six days before the controller's current week ending, not a
                ' booking date; CreateRateInstance still skips bookings that start and end in the
                ' same week.
                CreateRateInstance(Controller.WeekEnding.AddDays(-6))
            End If
            Application.ShowStatus(Me, "Changes Saved")
            Return True
        Catch ex As Exception
            MessageBox.Show("Update Booking " & ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Deletes the operative's records whose Designator starts with Available or is Unknown or
    ''' Unavailable, keeping Booked ones, over the dates of the pending contract. With zero or one
    ''' Availability row for the pending contract id, the booking's own start and end dates are
    ''' used; with more, each row's own range is cleared.
    ''' </summary>
    Public Sub UpdateAvailabilityPrevious()

        ' The range is inclusive: records starting at or after midnight of the first day and
        ' ending by 23:59:59 of the last day.
        Dim strSQL As String = "Delete From Availability Where (Designator like 'Available%' OR Designator = 'Unknown' OR Designator='Unavailable') AND (OperativeId = '{0}') AND (StartDate >= '{1}T00:00:00') AND (EndDate <= '{2}T23:59:59')"
        Dim sSQL As String
        Dim dt As DataTable
        Dim recs As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            sSQL = "Select StartDate, EndDate, AllocatedTo From Availability Where ContractId='{0}'"
            dt = Application.DataService.DataServer.SQLQuery(String.Format(sSQL, SqlText(booking1.PendingContractId)))
            recs = dt.Rows.Count
            Select Case recs
                Case 0, 1
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.OperativeId), booking1.StartDate.ToString("yyyy-MM-dd"), booking1.EndDate.ToString("yyyy-MM-dd")))
                Case Else
                    For Each dr As DataRow In dt.Rows
                        Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, SqlText(booking1.OperativeId), CDate(dr("StartDate")).ToString("yyyy-MM-dd"), CDate(dr("EndDate")).ToString("yyyy-MM-dd")))
                    Next
            End Select
            dt.Dispose()
        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Books the client view's selected availability items against this contract. A selection
    ''' matching a loaded availability item decrements that item's PositionsCount and copies it into
    ''' a Booked record; unmatched selections are booked as single days afterwards. The contract's
    ''' dates are then rewritten from the selections. Returns False only when the selection list is
    ''' missing or something throws.
    ''' </summary>
    Public Function UpdateAvailability() As Boolean
        ' PositionsCount is written as a quoted value.
        Dim strSQL As String = "Update Availability Set PositionsCount='{0}' Where AvailabilityId='{1}'"
        ' Removes every non-Booked record of the operative on one day.
        Dim strSQL2 As String = "Delete from Availability where OperativeId='{0}' and (StartDate >= '{1}T00:00:00') AND (EndDate <= '{2}T23:59:59') and Designator<>'Booked'"

        Dim newAvailabilities As New List(Of SelectedItem)
        Dim newAvailability As Availability = Nothing
        Dim startD As DateTime = Booking.StartDate
        Dim endD As DateTime = Booking.EndDate

        Try
            Cursor.Current = Cursors.WaitCursor

            If Controller.ClientViewData.SelectedItems Is Nothing Then
                MessageBox.Show("An error has arisen - please re-book this assignment")
                Return False
            End If
            For Each selAvail As SelectedItem In Controller.ClientViewData.SelectedItems

                ' startD climbs to the latest of the booking start and all selected dates, endD
                ' falls to the earliest of the booking end and the selected dates. For a
                ' Monday-to-Friday booking with Tuesday, Wednesday and Thursday selected, startD
                ' ends as Thursday and endD as Tuesday.
                If selAvail.SelectedDate > startD Then
                    startD = selAvail.SelectedDate
                End If
                If selAvail.SelectedDate < endD Then
                    endD = selAvail.SelectedDate
                End If
                Dim avail As Availability = Controller.ClientViewData.AvailabilityItems.Find(Function(p) p.AvailabilityId = selAvail.AvailabilityId)
                If avail Is Nothing Then
                    newAvailabilities.Add(selAvail)
                    Continue For
                End If
                newAvailability = avail
                Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, avail.PositionsCount - 1, SqlText(selAvail.AvailabilityId)))
                CreateAvailabilityRecords(avail)
                ' An item with AllocatedTo 4 ends the method at once: the selection is cleared,
                ' and the remaining selections, the unmatched ones and the contract date update
                ' are skipped.
                If avail.AllocatedTo = 4 Then
                    Controller.ClientViewData.ClearSelected()
                    Return True
                End If
            Next
            If newAvailabilities.Count > 0 Then
                For Each newAvail As SelectedItem In newAvailabilities
                    ' Unmatched selections use the last matched availability's PositionsCount and
                    ' OperativeId, so at least one selection must match an availability item;
                    ' otherwise newAvailability is Nothing, the access throws and the method
                    ' returns False.
                    CreateAvailabilityRecords(newAvail.SelectedDate, newAvail.SelectedDate, 1, newAvailability.PositionsCount)
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, newAvailability.PositionsCount - 1, SqlText(newAvail.AvailabilityId)))
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL2, SqlText(newAvailability.OperativeId), newAvail.SelectedDate.ToString("yyyy-MM-dd"), newAvail.SelectedDate.ToString("yyyy-MM-dd")))
                Next
            End If

            ' Placeholder {0}, holding startD, goes to EndDate and {2}, holding endD, to
            ' StartDate; in the example above the contract becomes Tuesday to Thursday, the range
            ' actually selected.
            Dim sSQL As String = "Update Contracts2 Set EndDate='{0}', StartDate='{2}' where ContractId='{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(sSQL, startD.ToString("yyyy-MM-dd"), SqlText(Booking.ContractId), endD.ToString("yyyy-MM-dd")))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' The selection is cleared only on the success path.
        Controller.ClientViewData.ClearSelected()
        Return True

    End Function

    ''' <summary>
    ''' Inserts one Booked availability record with a new key, dated from startD to endD at
    ''' midnight, with the given AllocatedTo value; the client is stored as ContactId.
    ''' </summary>
    Private Sub CreateAvailabilityRecords(ByVal startD As DateTime, ByVal endD As DateTime, ByVal allocated As Integer, ByVal positionsCount As Integer)
        Dim bkId As String = CStr(Application.Factory.GetStringKey)
        Try
            Dim ins1 As String = "Insert Into Availability (AvailabilityId, DateAvailable, Designator, ContactId, OperativeId, StartDate,EndDate,AllocatedTo, ContractId, CompanyId) " &
                    "Values('{0}', '{1}','Booked','{2}','{3}','{4}','{5}',{6},'{7}','{8}')"
            Application.DataService.Datasave.SQLNonQuery(String.Format(ins1, bkId, startD.ToString("yyyy-MM-ddT00:00:00"), SqlText(booking1.ClientId), SqlText(booking1.OperativeId), startD.ToString("yyyy-MM-ddT00:00:00"),
                                                                       endD.ToString("yyyy-MM-ddT00:00:00"), allocated.ToString, SqlText(booking1.ContractId), SqlText(booking1.CompanyId)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a Booked record covering the same dates as avail, with AllocatedTo reduced by 2 and
    ''' PositionsCount by 1. An AllocatedTo of 4 becomes 2, which GetBookedDaysList expands day by
    ''' day; 3 becomes 1, which it reads as a single day.
    ''' </summary>
    Private Sub CreateAvailabilityRecords(ByVal avail As Availability)

        Dim bkId As String = CStr(Application.Factory.GetStringKey)
        'Availability must contain all dates of booking
        Try
            Dim ins1 As String = "Insert Into Availability (AvailabilityId, DateAvailable, Designator, ContactId, OperativeId, StartDate,EndDate,AllocatedTo, ContractId, CompanyId, PositionsCount) " &
            "Values('{0}', '{1}','Booked','{2}','{3}','{4}','{5}',{6},'{7}','{8}', {9})"
            Application.DataService.Datasave.SQLNonQuery(String.Format(ins1, bkId, avail.StartDate.ToString("yyyy-MM-ddT00:00:00"),
                                                                       SqlText(booking1.ClientId), SqlText(booking1.OperativeId), avail.StartDate.ToString("yyyy-MM-ddT00:00:00"),
                                                                       avail.EndDate.ToString("yyyy-MM-ddT00:00:00"), (avail.AllocatedTo - 2).ToString,
                                                                       SqlText(booking1.ContractId), SqlText(booking1.CompanyId), (avail.PositionsCount - 1).ToString))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every availability record of the operative inside the booking's dates, whatever its
    ''' designator, including Booked ones.
    ''' </summary>
    Public Sub RemoveAvailability()
        Dim del1 As String = "Delete from Availability where (OperativeId = '{0}') AND (StartDate >= '{1}T00:00:00') AND (EndDate <= '{2}T23:59:59')"
        Application.DataService.Datasave.SQLNonQuery(String.Format(del1, SqlText(booking1.OperativeId), booking1.StartDate.ToString("yyyy-MM-dd"), booking1.EndDate.ToString("yyyy-MM-dd")))
    End Sub

    ''' <summary>
    ''' Appends each rate instance of the contract to booking1.Rates without clearing the list
    ''' first, so calling it twice adds the rows twice. Only instances whose RateId matches a Rates
    ''' row are returned, because of the inner join.
    ''' </summary>
    Public Sub GetRateInstances(ByVal ContractId As String)
        Dim sSQL As String = "SELECT Rates.RateId, RateInstances.RateInstanceId, Rates.ShiftId, Rates.RateName, Rates.PayPlan, Rates.PayRate, Rates.ChargeRate, Rates.Role, RateInstances.StartDate, RateInstances.ExpiryDate FROM Rates INNER JOIN  RateInstances ON Rates.RateId = RateInstances.RateId Where ContractId='{0}' "

        Dim dtRates As DataTable = Application.DataService.DataServer.SQLQuery(String.Format(sSQL, SqlText(ContractId)))
        Dim rateInstance As RateInstance
        If dtRates IsNot Nothing AndAlso dtRates.Rows.Count <> 0 Then
            For Each dr As DataRow In dtRates.Rows
                rateInstance = New RateInstance()
                rateInstance.RateId = dr("RateId").ToString
                rateInstance.RateInstanceId = dr("RateInstanceId").ToString
                rateInstance.ShiftId = dr("ShiftId").ToString
                rateInstance.RateName = dr("RateName").ToString
                rateInstance.Role = dr("Role").ToString
                If dr.IsNull("PayPlan") Then
                    rateInstance.PayPlan = 0
                Else
                    rateInstance.PayPlan = CInt(dr("PayPlan"))
                End If
                If dr.IsNull("PayRate") Then
                    rateInstance.PayRate = 0.0D
                Else
                    rateInstance.PayRate = CDec(dr("PayRate"))
                End If
                If dr.IsNull("ChargeRate") Then
                    rateInstance.ChargeRate = 0.0D
                Else
                    rateInstance.ChargeRate = CDec(dr("ChargeRate"))
                End If
                ' Null start and expiry dates take the same fixed parsed defaults as the model's
                ' startDate and expiry fields.
                If dr.IsNull("StartDate") Then
                    rateInstance.StartDate = Date.Parse("1 jan 2000")
                Else
                    rateInstance.StartDate = CDate(dr("StartDate"))
                End If
                If dr.IsNull("ExpiryDate") Then
                    rateInstance.EndDate = Date.Parse("1 jan 2020")
                Else
                    rateInstance.EndDate = CDate(dr("ExpiryDate"))
                End If
                booking1.Rates.Add(rateInstance)

            Next
            dtRates.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Removes the rate at rateIndex from booking1.Rates; its database row is deleted only when it
    ''' has an id, so a rate never saved leaves the list without a SQL call.
    ''' </summary>
    Public Sub DeleteRateInstance(ByVal rateIndex As Integer)
        Dim sSQL As String = "Delete From RateInstances Where RateInstanceId ='{0}'"
        Dim rateId As String = booking1.Rates(rateIndex).RateInstanceId
        If Not String.IsNullOrEmpty(rateId) Then
            Application.DataService.Datasave.SQLNonQuery(String.Format(sSQL, SqlText(rateId)))
        End If

        booking1.Rates.RemoveAt(rateIndex)
    End Sub

    ''' <summary>
    ''' Loads the operative's certificate names and expiry dates into dtClearances, named
    ''' Clearances, for the Clearances property.
    ''' </summary>
    Public Sub GetClearances()
        Dim sSQL As String = "SELECT Certificates.Certificate, Certifications.ExpiryDate FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId"
        Dim strWHERE As String = " WHERE (Contacts.ContactId = '{0}')"

        Try
            Cursor.Current = Cursors.WaitCursor
            dtClearances = Application.DataService.DataServer.SQLQuery(sSQL & String.Format(strWHERE, SqlText(booking1.OperativeId)))
            dtClearances.TableName = "Clearances"
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Builds and sends the shift confirmation SMS to the operative: greeting with the first word
    ''' of the Operative name, order reference, site or client address, role, pay rate, booked days,
    ''' shift and hours. A send with a non-empty response is recorded through SMSLog; errors are
    ''' shown and stop the method.
    ''' </summary>
    Private Sub ConfirmationTexts()
        Dim strb As New StringBuilder
        Dim names As String() = booking1.Operative.Split(CType(" ", Char()))
        Dim closeSite As Boolean = False
        Dim dt As DataTable = Nothing
        Dim strSQL As String = "SELECT Addresses.Address1, Addresses.Address2, Addresses.Address3, Addresses.City, Addresses.Postcode, Department FROM Addresses Where (Addresses.ContactId ='{0}' OR Addresses.ContactId='{2}') AND (Addresses.Department='Main' OR Addresses.Department='{1}')"
        'Will return two rows if different addresses (department != main)
        ' If department is Main will only return one row, as different department then two or more rows but we want only exact match

        Dim strSQL1 As String = "Select Address1, Address2, Address3, City, Postcode From Contacts where ContactId='{0}'"
        'Use main address if no site address as above

        Try
            Dim addressRow As DataRow = Nothing
            ' The site lookup runs only when both SiteName and ClientId are set, and it accepts
            ' only the row whose Department equals SiteName ignoring case and surrounding spaces,
            ' so a site named Main matches the Main row.
            If Not String.IsNullOrEmpty(Booking.SiteName) AndAlso Not String.IsNullOrEmpty(booking1.ClientId) Then 'Only returns data if different from client address
                dt = Application.DataService.DataServer.SQLQuery(String.Format(strSQL, SqlText(booking1.CompanyId.ToString), SqlText(booking1.SiteName.ToString), SqlText(Booking.ClientId.ToString)))
                For Each dr As DataRow In dt.Rows
                    If String.Equals(dr("Department").ToString.Trim.ToLower, booking1.SiteName.Trim.ToLower) Then
                        addressRow = dr
                        Exit For

                    End If
                Next
            End If
            ' With no matching site row, the client's own Contacts address is used; if that is
            ' missing too, only the company name is sent.
            If addressRow Is Nothing Then
                dt = Application.DataService.DataServer.SQLQuery(String.Format(strSQL1, SqlText(Booking.ClientId)))
                If dt.Rows.Count > 0 Then
                    addressRow = dt.Rows(0)
                End If
            End If
            strb.Append("Hi " & names(0) & Environment.NewLine & _
                     "Shift Confirmation" & Environment.NewLine & Environment.NewLine & _
                     "Ref: " & Booking.CustomerOrderNo & Environment.NewLine & Environment.NewLine)
            If addressRow IsNot Nothing Then
                strb.Append(Booking.CompanyName & Environment.NewLine)

                If Not String.IsNullOrEmpty(addressRow("Address1").ToString) Then
                    strb.Append(addressRow("Address1").ToString & Environment.NewLine)
                End If
                If Not String.IsNullOrEmpty(addressRow("Address2").ToString) Then
                    strb.Append(addressRow("Address2").ToString & Environment.NewLine)
                End If
                If Not String.IsNullOrEmpty(addressRow("Address3").ToString) Then
                    strb.Append(addressRow("Address3").ToString & Environment.NewLine)
                End If
                If Not String.IsNullOrEmpty(addressRow("City").ToString) Then
                    strb.Append(addressRow("City").ToString & Environment.NewLine)
                End If
                If Not String.IsNullOrEmpty(addressRow("Postcode").ToString) Then
                    strb.Append(addressRow("Postcode").ToString & Environment.NewLine)
                End If
            Else
                strb.Append(booking1.CompanyName & Environment.NewLine)
            End If

            strb.Append(Environment.NewLine & booking1.Description.ToString & Environment.NewLine)
            strb.Append(booking1.PayRate.ToString("C2") & Environment.NewLine)

            ' Dates come from the contract's Availability records and are sorted before use.
            Dim dateList As List(Of DateTime) = GetBookedDaysList()
            dateList.Sort()
            ' More than ten booked days are summarised as one start To end line, so twelve days
            ' give a single range; ten or fewer are listed one per line.
            If dateList.Count > 10 Then
                strb.Append(Environment.NewLine & booking1.StartDate.ToString("dd MMM") & " To " & booking1.EndDate.ToString("dd MMM") & Environment.NewLine)
            Else
                strb.Append(Environment.NewLine & "Days booked:")
                For Each atd As Date In dateList
                    strb.Append(Environment.NewLine & atd.ToString("dd MMM"))
                Next
                strb.Append(Environment.NewLine & Environment.NewLine)
            End If
            ' The placeholder text is assigned to the booking itself, so it stays on booking1
            ' after the message is built.
            If String.IsNullOrEmpty(booking1.ShiftHours) Then
                booking1.ShiftHours = "Hours not specified"
            End If
            strb.Append(booking1.Shift.ToString & Environment.NewLine & booking1.ShiftHours.ToString & Environment.NewLine & Environment.NewLine)
            strb.Append("Please reply to confirm receipt" & Environment.NewLine)

            Dim response As String
            Try
                ' Only the send call has its own catch; its failure shows a message and stops
                ' before logging.
                response = Controller.SendText(booking1.OperativeId.ToString, strb.ToString)
            Catch ex As Exception
                MessageBox.Show("Cannot send text " & ex.ToString)
                Exit Sub
            End Try
            If String.IsNullOrEmpty(response) Then
                Exit Sub
            End If
            Controller.SMSLog(booking1.OperativeId, "Booking confirmation with " & booking1.CompanyName & " sent by SMS", response)
        Catch ex As Exception
            MessageBox.Show("Texting " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Expands the contract's Availability records with AllocatedTo below 3 into dates: 1 adds the
    ''' start date, 2 adds every day from start to end inclusive, so a Monday-to-Wednesday record
    ''' with 2 yields three dates. Other values below 3 are skipped, and overlapping records give
    ''' duplicate dates.
    ''' </summary>
    Private Function GetBookedDaysList() As List(Of DateTime)
        Dim sSQL As String = "Select * From Availability where ContractId='{0}' and AllocatedTo < 3"
        Dim alldays As New List(Of DateTime)
        Dim dt As DataTable = Application.DataService.DataServer.SQLQuery(String.Format(sSQL, SqlText(Booking.ContractId)))
        If dt.Rows.Count = 0 Then Return alldays
        Dim startD As Date
        For Each dr As DataRow In dt.Rows
            Dim n As Integer = CInt(dr("AllocatedTo"))
            Select Case n
                Case 1
                    alldays.Add(CDate(dr("StartDate")))
                Case 2
                    'dr("StartDate") = yyy-mm-ddT00:00........ format
                    startD = CDate(dr("StartDate"))
                    ' The loop compares date parts only, while the added values keep the start's
                    ' time of day.
                    While startD.Date <= CDate(dr("EndDate")).Date
                        alldays.Add(startD)
                        startD = startD.AddDays(1)
                    End While
            End Select
        Next
        Return alldays
    End Function


    ''' <summary>
    ''' Writes a LogItems entry against the operative describing the booking, stamped to the minute,
    ''' with fixed Type 5 and Icon 4. Start and end dates in the subject use VB's default string
    ''' conversion of a Date in the current culture.
    ''' </summary>
    Public Sub BookingLog(ByVal booking As Contract)
        Dim logID As String = CStr(Application.Factory.GetStringKey)

        ' Company and site names are quote-escaped inline with Replace, the description with
        ' SqlText, and the N prefix keeps the subject Unicode.
        Application.DataService.Datasave.SQLNonQuery(String.Format("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData) Values('{0}', '{1}', '{2}', N'{3}', 5, '{4}', 4, '{5}')", logID, SqlText(booking.OperativeId), DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00"), "Contracted to " & booking.CompanyName.Replace("'", "''") & " as " & SqlText(booking.Description) & ". Starting " & booking.StartDate & " ending " & booking.EndDate & ". Site " & booking.SiteName.Replace("'", "''"), SqlText(Application.ShortUser), False))

    End Sub

    ''' <summary>
    ''' Same entry shape as BookingLog, but the subject reports the new end date.
    ''' </summary>
    Public Sub BookingEndChanged(ByVal booking As Contract)
        Dim logID As String = CStr(Application.Factory.GetStringKey)

        Application.DataService.Datasave.SQLNonQuery(String.Format("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData) Values('{0}', '{1}', '{2}', N'{3}', 5, '{4}', 4, '{5}')", logID, SqlText(booking.OperativeId), DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00"), "Contract End date changed at " & booking.CompanyName.Replace("'", "''") & " as " & SqlText(booking.Description) & ". Now ending " & booking.EndDate & ". Site " & booking.SiteName.Replace("'", "''"), SqlText(Application.ShortUser), False))
    End Sub
End Class
