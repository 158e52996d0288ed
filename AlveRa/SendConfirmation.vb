''' <summary>
''' Builds a set of named placeholder values from one contact and one booking, then either opens a
''' Word template filled with them or emails it to the contact, and emails alert copies to addresses
''' configured in settings. It also offers a quick-text form for sending a mobile text and logs what
''' was sent. Both records come only from the constructor and are read by every public method.
''' Mobile numbers are reduced to digits and given an international prefix before the form sees
''' them.
''' </summary>
Public Class SendConfirmation
    Public Sub New(ByRef conObj As Contact, ByRef bk As Booking)
        ContactObj = conObj
        Booking1 = bk
    End Sub
    Private ContactObj As Contact, Booking1 As Booking
    ''' <summary>
    ''' Replaced with a new dictionary and filled by Add on each send, so repeat sends on the same
    ''' instance start from empty.
    ''' </summary>
    Dim stringItems1 As New Generic.Dictionary(Of String, String)

    Public Sub SendConfirmationEMail()
        If String.IsNullOrEmpty(ContactObj.Email) Then MessageBox.Show("Candidate doesn't have an email address") : Return
        Dim docFile As String = Nothing
        Try
            ' Quotes in Provider are doubled so the DataTable.Select filter stays valid, e.g.
            ' O'Neil becomes O''Neil. Only the first matching row is used.
            Dim temp = RRdata.dtSettings.Select(String.Format("Id = 153 AND StrValue2='{0}'", Replace(Booking1.Provider, "'", "''")))
            If temp.count = 0 Then MessageBox.Show("Email templates not found in Settings 153") : Return

            ' The template named in StrValue1 is copied to a temp file that the Word path, the
            ' contact email and the alert email all reuse.
            docFile = RSObjectModel.Application.FileServer.ToTempFile(temp(0)("StrValue1").ToString)
            If docFile Is Nothing Then MessageBox.Show("Cannot Find template file") : Return

            Dim enddate = "Open Ended"
            ' Any end date in year 2000 or earlier, including the default 01 Jan 0001, shows as
            ' "Open Ended".
            If Booking1.EndDate.Year > 2000 Then enddate = Booking1.EndDate.ToString("dd MMM yyyy")
            stringItems1 = New Generic.Dictionary(Of String, String)
            With stringItems1
                .Add("FirstName", ContactObj.FirstName)
                .Add("DisplayName", ContactObj.DisplayName)
                ' Operative and DisplayName hold the same value. The rates use "C", so the
                ' currency symbol follows the current culture.
                .Add("Operative", ContactObj.DisplayName)
                .Add("Company", Booking1.CompanyName)
                .Add("Job", Booking1.Description)
                .Add("HiringManager", Booking1.DisplayName)
                .Add("StartDate", Booking1.StartDate.ToString("dd MMM yyyy"))
                .Add("EndDate", enddate)
                .Add("Location", Booking1.SiteReference)
                .Add("PayRate", Booking1.PayRate.ToString("C"))
                .Add("MileageRate", Booking1.Expenses.ToString("C"))
                .Add("Hours", Booking1.StandardHours.ToString("N2"))
                .Add("Team", Booking1.Sitename)
                .Add("Notes", Booking1.Notes)
                .Add("DateToday", Date.Today.ToString("dd MMM yyyy"))
            End With
            'email send or word open?
            If CBool(temp(0)("BoolValue1")) = False Then
                ' If BoolValue1 is false, the template opens in Word and nothing is emailed to the
                ' contact. If it is true, the contact is emailed, keyed by their ContactId.
                Dim wordform As New AssignmentInWord With {.StringItems = stringItems1}
                wordform.OpenTemplate(docFile) : wordform = Nothing
            Else
                Dim sendEmail = New EmailDocuments With {.Subject = "Details of your Assignment", .FileName = docFile, .StringItems = stringItems1}
                sendEmail.Recipients.Add(ContactObj.ContactId, ContactObj.Email)
                sendEmail.Send() : sendEmail = Nothing
            End If

            ' Alert Email Logic
            Dim dr = RRdata.dtSettings.Select(String.Format("Id = 269 AND StrValue2='{0}'", Replace(Booking1.Provider, "'", "''")))
            ' Without matching Id 269 rows no alert goes out. Each row's StrValue1 becomes one
            ' recipient under a generated key.
            If dr.Count = 0 Then Return
            Dim Alert = New EmailDocuments With {.Subject = "Assignment Notification", .FileName = docFile, .StringItems = stringItems1}
            For Each item In dr
                Alert.Recipients.Add(RSObjectModel.Application.Factory.GetStringKey, item("StrValue1").ToString)
            Next
            Alert.Send() : Alert = Nothing
        Catch ex As Exception
            ' A failure after the contact email has gone, such as in the alert step, only shows
            ' the message. The first email is not undone.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub SendSMS(ByRef Datasource As BusinessComponent)
        ' Nothing happens unless a service of type 2 or 23 exists.
        If RRdata.dtServices.Select("ServiceType=2 OR ServiceType=23").Length = 0 Then Return

        Dim quicktext As String = ""
        Dim MobileNumber As String, quicktextform
        MobileNumber = ContactObj.MobileTel
        'number conditioning
        MobileNumber = MobileTelConditioning(ContactObj.MobileTel) : If MobileNumber Is Nothing Then Return

        If RRdata.SMS IsNot Nothing Then
            ' When RRdata.SMS is set, the form gets the number, display name and first name joined
            ' by "|".
            quicktextform = RSObjectModel.Application.Factory.GetQuickText(MobileNumber & "|" & ContactObj.DisplayName & "|" & ContactObj.FirstName)
        Else
            quicktextform = RSObjectModel.Application.Factory.GetQuickText(MobileNumber)
        End If

        ' Any other close sends nothing to the log.
        If CInt(quicktextform.ShowDialog) = DialogResult.OK Then
            quicktext = quicktextform.GetText
            ' The log stores the raw MobileTel, not the conditioned number.
            If quicktext <> "" Then Datasource.CreateLog(0, ContactObj.ContactId, "Mobile Text sent: " & quicktext, quicktext & Environment.NewLine & ContactObj.MobileTel, eLogType.MobileTextIn, Date.Now, "")
        End If
        quicktextform.Dispose()

    End Sub

#Region " Mobile Jiggery "
    Private Function MobileTelConditioning(ByVal rawNumber As String) As String
        Dim MobileNumber As String = rawNumber.Trim
        ' Only digits survive, so "+44 7700-900123" becomes "447700900123".
        rawNumber = New String(MobileNumber.Where(Function(c) Char.IsDigit(c)).ToArray)
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        If Not IsNumeric(rawNumber) Then Return Nothing

        ' Trace: "07700 900123" gives "07700900123", which starts with "0", so "44" replaces the
        ' zero, giving "447700900123". "0044…" drops the "00" and a leading "7" gets "44"
        ' prefixed.
        If rawNumber.StartsWith("00") Then
            MobileTelConditioning = MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            'UK number
            MobileTelConditioning = MobileTelCheck("44" & rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            MobileTelConditioning = MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            MobileTelConditioning = MobileTelCheck("44" & rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            MobileTelConditioning = MobileTelCheck(rawNumber)
        Else
            MobileTelConditioning = MobileTelCheck(rawNumber)
        End If
    End Function

    Private Function MobileTelCheck(ByVal number As String) As String
        ' When a type 23 service exists, numbers under 12 digits return Nothing, so the SMS is
        ' abandoned. "447700900123" has exactly 12 and passes.
        If RRdata.dtServices.Select().Where(Function(p) p("ServiceType") = 23).Count > 0 Then
            If number.Length < 12 Then Return Nothing
            Return number
        End If
        'Default
        Return number
    End Function
#End Region

End Class
