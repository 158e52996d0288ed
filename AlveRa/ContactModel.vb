''' <summary>
''' Loads, creates and changes one contact record through the active document's shared data object,
''' and sends SQL directly for lookups and single-field updates. The constructor only binds to the
''' data object. GetContactData, or CreateNewContact when the id is empty, sets contactId and the
''' cached Contact, which the status, photo, map, text and email methods then read, so they expect a
''' contact to have been loaded first. Text placed inside quoted SQL literals goes through SqlText.
''' Most methods show a wait cursor and report exceptions in a message box instead of throwing them.
''' </summary>
Public Class ContactModel
    ''' <summary>
    ''' Shared data object of the active document; it owns ContactsTable, builds Contact objects and
    ''' saves new rows.
    ''' </summary>
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim Contact As Contact
    ''' <summary>
    ''' Id that every contact-specific query and update here filters on; set by the constructor,
    ''' GetContactData or CreateNewContact.
    ''' </summary>
    Dim contactId As String

    Public Sub New(Id As String)
        contactId = Id
        ' The constructor stores the id but loads nothing, so ContactObj stays Nothing until
        ' GetContactData runs.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
    End Sub

    ReadOnly Property ContactObj As Contact
        Get
            Return Contact
        End Get
    End Property
    Public Function GetContactData(Id As String) As Contact
        contactId = Id
        ' ActiveObject is set before the empty check, so for an empty id it keeps the empty value
        ' while a new contact gets a fresh key.
        Datasource.ActiveObject = Id
        If String.IsNullOrEmpty(contactId) Then
            Return CreateNewContact()
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = DataServer.SQLQuery($"Select * from Contacts Where ContactId='{SqlText(contactId)}'")
            dt.TableName="Contacts"
            ' The fetched row is merged into the local ContactsTable so that GetContactObj can
            ' build the object from it; AcceptChanges marks the merged rows unchanged so they do
            ' not appear as pending edits.
            Datasource.ContactsTable.Merge(dt)
            Datasource.ContactsTable.AcceptChanges()
            dt.Dispose
            Contact = Datasource.GetContactObj(contactId)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' After a failure this returns whatever Contact was cached before, which may be Nothing.
        Return Contact
    End Function

    ''' <summary>
    ''' The first column receives a new string key, which also becomes contactId; the row is saved
    ''' at once so it already exists in the database before any field updates.
    ''' </summary>
    Private Function CreateNewContact() As Contact
        Dim r As DataRow = Datasource.ContactsTable.NewRow
        r(0) = RSObjectModel.Application.Factory.GetStringKey
        contactId = r(0)
        r("Descriptor") = eRRType.Contact
        r("DisplayName") = "No Name"
        r("RegDate") = DateTime.Now
        Datasource.ContactsTable.Rows.Add(r)
        Datasource.Save()
        Return Datasource.GetContactObj(r(0))
    End Function

    Public Function StatusChangeCheck() As Boolean
        If CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then Return True
        If CType(RSObjectModel.Application.Settings, Settings).IsDBAdmin Then Return True
        Return True
    End Function

    Public Sub SetStatus(sts As String)
        Try
            ' Only for supply-room users: each settings row with Id 198 whose StrValue1 matches
            ' the new status, ignoring case, adds a reminder log dated IntValue1 days ahead with
            ' StrValue2 as its subject. For example, an IntValue1 of 3 dates the log three days
            ' from today.
            If CType(RSObjectModel.Application.Settings, Settings).IsSupplyRoom Then
                'Set the chase date into the future and create a reminder log
                Dim aa As DataRow()
                aa = CType(RSObjectModel.Application.Settings, Settings).SettingsTable.Select("Id = 198")
                If aa.Length > 0 Then
                    Try
                        ' Every matching settings row inserts its own log, so duplicate rows give
                        ' duplicate reminders.
                        For Each a In aa
                            If (sts.ToLower = a.Item("StrValue1").ToString.ToLower) Then
                                Dim futureDate As Date = Date.Today
                                futureDate = futureDate.AddDays(CInt(a.Item("IntValue1")))
                                ' The time of day is fixed at 10:00, whatever the current time.
                                Dim chaseDateTime As String = futureDate.ToString("yyyy-MM-ddT10:00:00")
                                Dim sql As String = $"Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, Highlight) 
                                Values('{RSObjectModel.Application.Factory.GetStringKey}','{SqlText(contactId)}','{chaseDateTime}',N'{SqlText(a.Item("StrValue2").ToString)}',0,'Admin',1,'false',1)"
                                Cursor.Current = Cursors.WaitCursor
                                DataSave.SQLNonQuery(sql)
                            End If
                        Next
                    Catch ex As Exception
                        ' This inner handler lets the status update below still run after a failed
                        ' reminder insert.
                        MessageBox.Show(ex.ToString)

                    End Try
                End If
            End If

            ' The status update runs for every user and stamps only the date, with no time.
            Cursor.Current = Cursors.WaitCursor
            Dim todaysDate As String = Date.Today.ToString("yyyy-MM-dd")
            Dim query As String = $"Update Contacts Set ContactStatus='{SqlText(sts)}', DateStatusChanged='{todaysDate}' Where ContactId='{SqlText(contactId)}'"
            DataSave.SQLNonQuery(query)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Reads Contact.Descriptor, so it needs a loaded contact; without one the error is shown and 0
    ''' returned. A missing row or a null colour also gives 0, and Finally still disposes the table
    ''' on the early returns.
    ''' </summary>
    Public Function GetStatusColour(status As String) As Integer
        Dim dt As DataTable = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sql As String = $"Select Backcolour From Status Where StatusValue='{SqlText(status)}' and StatusType={Contact.Descriptor}"
            dt = DataServer.SQLQuery(sql)
            If dt.Rows.Count=0 Then Return 0
            If dt.Rows(0)(0) Is DBNull.Value Then Return 0
            Return dt.Rows(0)(0)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If dt IsNot Nothing Then dt.Dispose
            Cursor.Current = Cursors.Default
        End Try
        Return 0
    End Function

    Public Function UpdateItem(field As String, value As String) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Only columns present in the local ContactsTable are accepted, and the table's own
            ' column name is used. Any ] is doubled inside the brackets, so a column named a]b
            ' becomes [a]]b]. The value is always sent as a quoted text literal.
            If Not Datasource.ContactsTable.Columns.Contains(field) Then Return False
            Dim columnName As String = Datasource.ContactsTable.Columns(field).ColumnName.Replace("]", "]]")
            Dim sql As String = $"Update Contacts Set [{columnName}]='{SqlText(value)}' where ContactId='{SqlText(contactId)}'"
            Return DataSave.SQLNonQuery(sql)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Copies the first matching attachment to a temporary file and registers that file on the data
    ''' source's delete list. Returns Nothing when there is no row, no file or an error.
    ''' </summary>
    Public Function GetPhoto() As String
        Dim dt As DataTable = Nothing
        Try
            Dim sql As String = $"select Ref From Attachments where AttachmentType=45 AND Id='{SqlText(contactId)}'"
            Cursor.Current = Cursors.WaitCursor
            dt = DataServer.SQLQuery(sql)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim tempFile As string = FileServer.ToTempFile(dt.Rows(0)(0).ToString)
            If tempFile Is Nothing Then Return Nothing
            Datasource.AddToDeleteList(tempFile)
            Return tempFile
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If dt IsNot Nothing Then dt.Dispose
        End Try
        Return Nothing
    End Function
    Public Function EditContact(conObj as Contact) As Contact
        Dim ob As New ContactEdit(conObj, Datasource)
        Dim Rtn As DialogResult = ob.ShowDialog()
        ' The edited contact is read before the dialog is disposed; it is returned only when the
        ' dialog ends with OK.
        Dim r As Contact = ob.ContactObj
        ob.Dispose
        If Rtn = DialogResult.OK Then Return r
        Return nothing
    End Function
    Public Sub ShowInMap()
        If String.IsNullOrEmpty(Contact.Postcode) Then
            MessageBox.Show("Please enter a post code into the address")
        Else
            Try
                ' Spaces in the postcode are encoded as %20, and the maps host is built from the
                ' GoogleMapRef setting.
                Process.Start("msedge.exe", "http://maps." & CType(RSObjectModel.Application.Settings, Settings).GoogleMapRef & "/maps?q=" & Contact.Postcode.Replace(" ", "%20"))
            Catch ex As Exception
                MessageBox.Show("Failed to open Google maps")
            End Try
        End If
    End Sub
    Public Sub OpenSMSForm()
        If Not String.IsNullOrEmpty(Contact.MobileTel) Then
            ' Leaves silently when no service row of type 2 or 23 exists.
            If dtServices.Select("ServiceType=2 OR ServiceType=23").Length = 0 Then Exit Sub
            Try
                Dim rt As String
                Dim smsForm As Object
                Dim telNo As String = Contact.MobileTel
                'if telNo does no start with 44 and 7 then make it
                telNo = MobileTelConditioning(Contact.MobileTel)
                If telNo Is Nothing Then
                    Exit Sub
                Else
                    ' Depending on SMS, the form gets either the number alone or number, display
                    ' name and first name joined by |. smsForm is late-bound, so ShowDialog and
                    ' GetText are resolved at run time.
                    If SMS Is Nothing Then
                        smsForm = RSObjectModel.Application.Factory.GetQuickText(telNo)
                    Else
                        smsForm = RSObjectModel.Application.Factory.GetQuickText(telNo & "|" & Contact.DisplayName & "|" & Contact.FirstName)
                    End If
                End If
                If smsForm.ShowDialog = DialogResult.OK Then
                    rt = smsForm.GetText
                    ' Only non-empty text is logged; the log body appends the stored mobile number
                    ' reduced to digits, and LastUpdate is refreshed.
                    If rt <> "" Then
                        Datasource.CreateLog(0, contactId, "Mobile Text sent: " & rt, rt & vbCrLf & RemoveSpaces(Contact.MobileTel), eLogType.MobileTextIn, Date.Now, "")
                        Contact.LastUpdate=Date.Now()
                    End If
                End If
                smsForm.Dispose
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Every non-digit is removed first, so 07123 456789 becomes 07123456789, and the leading 0 is
    ''' then replaced by 44, giving 447123456789.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        'no spaces or other characters
        rawNumber = new String(rawNumber.Trim.Where(Function(c As Char) char.IsDigit(c)).ToArray())
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing 
        If Not IsNumeric(rawNumber) Then Return Nothing
        '0044.... and +44.... format
        If rawNumber.StartsWith("00") Then Return MobileTelCheck(rawNumber.Substring(2))
        If rawNumber.StartsWith("0") Then Return MobileTelCheck("44" & rawNumber.Substring(1))
        If rawNumber.StartsWith("+") Then Return MobileTelCheck(rawNumber.Substring(1))
        ' A number starting with 7 gets 44 in front; numbers matching none of these prefixes pass
        ' through unchanged.
        If rawNumber.StartsWith("7") Then Return MobileTelCheck("44" & rawNumber)
        If rawNumber.StartsWith("44") Then Return MobileTelCheck(rawNumber)
        Return MobileTelCheck(rawNumber)

    End Function
    ''' <summary>
    ''' Length is checked only when a service of type 23 exists: 447123456789, with 12 digits,
    ''' passes, while 4471234567 returns Nothing.
    ''' </summary>
    Private function MobileTelCheck(number As String) As String
        If dtServices.Select().Count(Function(p) p("ServiceType") = 23) > 0 then
            If number.Length < 12 Then
                Return Nothing
            end If
        End If
        Return number
    End Function
    ''' <summary>
    ''' Keeps digits only, not just non-space characters; a null input fails on Trim, is reported
    ''' and gives an empty string.
    ''' </summary>
    Private Function RemoveSpaces(input As String) As String
        Try
            If String.IsNullOrEmpty(input.Trim) Then Return ""
            Return New String(input.Where(Function(c As Char) char.IsDigit(c)).ToArray())
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
            Return ""
        End Try
    End Function
    Public Sub SendEmail()
        If String.IsNullOrEmpty(Contact.Email) Then Return
        
        ' The setting chooses between exporting a JSON file for the Outlook route and opening an
        ' OutlookDirect window.
        If CType(RSObjectModel.Application.Settings, Settings).ExportEmailsForOutlook Then
            ' The current user's row supplies the sending account below.
            Dim r As DataRow = dtUsers.Rows.Find(userId)
            ' When a settings row with Id 239 exists, a missing add-in stops the send silently.
            If dtSettings.Select().Count(Function (x) x.Item("Id") = 239) > 0 Then
                Dim ao As New CheckAddIn
                If Not ao.IsAddInPresent Then Return
            End If
            Dim o As New EMailExporter
            o.ContentFilePath = ""
            o.Preview = True
            o.SendAs = "Ind"
            o.Account = r("Email").ToString
            o.UserContentOnSend = True
            ' The exporter is in preview mode with exactly one recipient, this contact.
            o.AddRecipient(contactId, Contact.FirstName, Contact.LastName, Contact.Email, Contact.Descriptor)
            o.CreateJsonFile()
        Else
            Dim ob = New OutlookDirect(Me, contactId, Contact.Email, Datasource)
            ob.RecipientName = Contact.DisplayName
            ob.ShowEmail()
        End If
    End Sub

 
    ''' <summary>
    ''' Reads only the first matching contract row. A missing row or an error returns a pair of
    ''' Date.MinValue, which callers can test for as having no dates.
    ''' </summary>
    Public Function GetContractDates(Id As String) As Tuple(Of Date, Date)
        Dim dt As DataTable = Nothing
        Try
            Dim Sql As String = $"Select StartDate,EndDate from Contracts2 Where ContractId='{SqlText(Id)}'"
            dt = DataServer.SQLQuery(Sql)
            If dt.Rows.Count = 0 Then Return new Tuple (Of Date, Date)(Date.MinValue, Date.MinValue)
            Dim r As DataRow = dt.Rows(0)
            Return New Tuple(Of Date, Date)(CDate(r(0)), CDate(r(1)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return New Tuple (Of Date, Date)(Date.MinValue, Date.MinValue)
        Finally
            If dt IsNot Nothing Then dt.Dispose
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value is safe inside a quoted SQL literal, so it's becomes
    ''' it''s; Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
End Class
