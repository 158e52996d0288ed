''' <summary>
''' Collects the recipients of an email send in two lists and, after sending, records follow-up data
''' for them. The first list is bound to a grid and rejects duplicate addresses. The second,
''' LoggingList, holds items that need a log entry even without an address. Recipients enter through
''' the AddRecipient overloads, UnKnownRecipient or LogRecipient. After the send, ShowGreenDots must
''' run first, because in this code it is the only place EmailSent becomes True, and CreateLogs,
''' CreateJournals and CreateCallBacks act only on sent recipients. SetSalutation and SetSubject
''' fill [Field] placeholders from the Contacts row for an Id.
''' </summary>
Public Class Recipients3

    ''' <summary>
    ''' Grid-bound list; a BindingList lets the grid see adds and removes. It is the only list
    ''' checked for duplicate addresses.
    ''' </summary>
    Private recipientsList1 As New ComponentModel.BindingList(Of Recipient)
    ''' <summary>
    ''' Filled only by LogRecipient, with no duplicate check. The constructor exposes this same
    ''' object through LogList.
    ''' </summary>
    Private LoggingList As New List(Of Recipient)

    ''' <summary>
    ''' Late-bound object: CreateLogs calls CreateLog and GetDataset on it, so whatever the caller
    ''' passes must provide both at run time.
    ''' </summary>
    Private Datasource As Object

    Public Sub New(ByRef bedo As Object)

        ' ByRef affects only the caller's variable; the object reference itself is what gets
        ' stored.
        Datasource = bedo
        '' this is the list of recipients that have had their ingoing logged.
        LogList = LoggingList

    End Sub

    Public ReadOnly Property RecipientsList() As ComponentModel.BindingList(Of Recipient)
        Get
            Return recipientsList1
        End Get
    End Property


    ''' <summary>
    ''' If a caller assigns a different list here, LogRecipient and CreateLogs still use
    ''' LoggingList, not the new one.
    ''' </summary>
    Property LogList() As List(Of Recipient)


    ''' <summary>
    ''' Send starts True and is cleared when VerifyEmail yields no address. Returns Nothing when a
    ''' listed recipient already has the same address, ignoring case. Empty addresses are never
    ''' compared, so any number of address-less recipients can be added.
    ''' </summary>
    Public Function AddRecipient(ByVal Id As String, ByVal Name As String, ByVal Email As String) As Recipient

        Dim newRecipient = New Recipient With {.ContactId = Id, .ItemId = Id, .ItemName = Name, .EmailAddr = VerifyEmail(Email), .EmailSent = False, .SentStatus = "", .Send = True, .FirstName = "", .LastName = "", .TypeValue = 0}

        If String.IsNullOrEmpty(newRecipient.EmailAddr) Then newRecipient.Send = False

        '' return null if already in list
        For Each _Recipient In RecipientsList

            If Not String.IsNullOrEmpty(newRecipient.EmailAddr) AndAlso String.Equals(_Recipient.EmailAddr.ToLower, newRecipient.EmailAddr.ToLower) Then
                Return Nothing
            End If
        Next

        '' else add it
        recipientsList1.Add(newRecipient)
        Return newRecipient

    End Function

    ''' <summary>
    ''' Wraps the basic overload and then sets Descriptor. It passes on its Nothing result when the
    ''' address is a duplicate.
    ''' </summary>
    Public Function AddRecipient(ByVal Id As String, descriptor As Integer, name As String, email As String) As Recipient

        Dim newRecipient = AddRecipient(Id, name, email)

        If newRecipient Is Nothing Then
            Return Nothing
        End If
        newRecipient.Descriptor = descriptor
        newRecipient.ContactId = Id
        newRecipient.ItemId = Id
        Return newRecipient
    End Function

    ''' <summary>
    ''' Adds a blank placeholder first, so it sits in the grid with Send False, then fills it from
    ''' the Contacts row. The duplicate check ran on the empty address, so the contact's real
    ''' address is not compared with listed ones.
    ''' </summary>
    Public Function AddRecipient(ByVal Id As String) As Recipient

        Dim Sql As String = "Select Descriptor,FirstName, LastName, DisplayName,Email From Contacts Where ContactId='{0}'"

        Dim newRecipient = AddRecipient(Id, "", "")

        If newRecipient Is Nothing Then Return Nothing

        Dim ContactRow As DataRow
        Dim DT As DataTable = Nothing

        '' add contact details.

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Single quotes in the Id are doubled so it can sit inside the quoted SQL literal; a
            ' Nothing Id becomes an empty string.
            DT = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(Sql, If(Id, "").Replace("'", "''")))

            If DT.Rows.Count > 0 Then
                ContactRow = DT.Rows(0)
            Else
                ' When no contact matches, the placeholder is taken back out so the grid does not
                ' keep a blank row.
                recipientsList1.Remove(newRecipient)
                Return Nothing
            End If

            newRecipient.EmailAddr = VerifyEmail(ContactRow("Email").ToString)

            ' Send is only ever raised here; with no valid address it stays False from the first
            ' overload.
            If Not String.IsNullOrEmpty(newRecipient.EmailAddr) Then _
                newRecipient.Send = True

            newRecipient.FirstName = ContactRow("FirstName").ToString()
            newRecipient.LastName = ContactRow("LastName").ToString()
            newRecipient.ItemName = ContactRow("DisplayName").ToString()
            newRecipient.Descriptor = ContactRow("Descriptor")
            newRecipient.ContactId = Id

            Return newRecipient

        Catch ex As Exception
            ' On any failure the placeholder is removed and the method falls through to return
            ' Nothing after the Finally block.
            recipientsList1.Remove(newRecipient)
            MessageBox.Show(ex.ToString())
        Finally
            ' Runs on the success path too; the table is disposed after the recipient has been
            ' filled.
            If DT IsNot Nothing Then DT.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Type strings map to TypeValue as Contact2→0, Vacancy3→1, Company2→2, and anything else→0.
    ''' The empty Id makes CreateLogs and CreateCallBacks skip this recipient.
    ''' </summary>
    Public Function UnKnownRecipient(ByVal name As String, ByVal RSType As String, ByVal email As String) As Recipient

        '' here the recipient is not related to a contact. The full name and email addr may be supplied
        '' In any 'body part' content the name and email will be substitued.

        Dim newRecipient As Recipient = Nothing
        Dim typeval As Integer

        Select Case RSType
            Case "Contact2"
                typeval = 0
            Case "Company2"
                typeval = 2
            Case "Vacancy3"
                typeval = 1
            Case Else
                typeval = 0
        End Select


        newRecipient = AddRecipient("", name, email)

        If newRecipient Is Nothing Then Return Nothing

        ' Overrides the False that AddRecipient sets for an empty address, so an unknown recipient
        ' is always marked for sending.
        newRecipient.Send = True
        newRecipient.TypeValue = typeval

        Return newRecipient

    End Function

    Private Function VerifyEmail(ByVal email As String)

        Dim strArray As String()
        Dim delimstr As Char() = {","c, ";"c}
        strArray = email.Split(delimstr)

        '' must have @ symbol and not start with !
        If (strArray(0).Contains("@") And Not strArray(0).StartsWith("!")) Then
            Return strArray(0)
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Builds a recipient for logging only; it never enters the grid list. Send is False and
    ''' EmailAddr is left unset.
    ''' </summary>
    Public Function LogRecipient(Id As String, ByVal tp As String) As Recipient

        '' this is different, used for creation of logs when there is no email address etc...

        Dim newRecipient = New Recipient With {.ItemId = Id, .EmailSent = False, .SentStatus = "", .Send = False, .FirstName = "", .LastName = "", .IsLogged = False, .ContactId = Id}

        Try

            Cursor.Current = Cursors.WaitCursor

            ' An unlisted tp leaves TypeValue at its default and ItemName unset, but the recipient
            ' is still added to LoggingList.
            Select Case tp
                Case "Client", "Candidate", "Contact"
                    newRecipient.TypeValue = 0
                    newRecipient.ItemName = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, "DisplayName").ToString

                Case "Company"
                    newRecipient.TypeValue = 2
                    newRecipient.ItemName = RSObjectModel.Application.DataService.DataServer.GetItem("Companies", Id, "CompanyName").ToString


                Case "Vacancy"
                    Dim Company As String = RSObjectModel.Application.DataService.DataServer.GetItem("Vacancies", Id, "Company").ToString
                    Dim ItemName As String = RSObjectModel.Application.DataService.DataServer.GetItem("Vacancies", Id, "JobTitle").ToString
                    newRecipient.TypeValue = 1
                    ' Vacancy names combine company and title, e.g. "Acme/Developer".
                    newRecipient.ItemName = Company & "/" & ItemName

            End Select

            '' ADD TO THE recipient list
            LoggingList.Add(newRecipient)

        Catch ex As Exception
            ' A failed lookup skips the Add above, so the recipient is returned to the caller
            ' without being queued for logging.
            MessageBox.Show(ex.ToString())
        Finally
            Cursor.Current = Cursors.Default
        End Try


        Return newRecipient

    End Function


    ''' <summary>
    ''' Returns the same list object as RecipientsList, not a copy.
    ''' </summary>
    Public Function GetEmailList() As System.ComponentModel.BindingList(Of Recipient)

        Return recipientsList1

    End Function


    Public Sub ShowGreenDots()

        '' put a green dot on in the grid matched with the recipient

        For Each Recipient In recipientsList1
            ' Marks every recipient still flagged Send as sent; this per-recipient flag is what
            ' drives the grid indicator and all later logging.
            If Recipient.Send Then Recipient.EmailSent = True
        Next

    End Sub

    ''' <summary>
    ''' The early exit looks only at the grid list. If the grid has no ItemIds, LoggingList is not
    ''' processed either: with an empty grid and two queued log recipients, nothing is logged.
    ''' </summary>
    Public Sub CreateLogs(ByVal subject As String, ByVal content As String)

        '' this must be done now for all those rows that have been maipulated in the grid and have been sent.
        '' there could of course be communications that do not involve entities and same cannot be logged
        '' because they are not connected to an data base item.

        If recipientsList1.LongCount(Function(p) p.ItemId <> "") = 0 Then Return

        Try

            Cursor.Current = Cursors.WaitCursor

            '' first do the recipientList

            For Each Recipient In recipientsList1

                ' Only recipients that are both flagged Send and marked EmailSent get past these
                ' two tests. Recipients with Send False are never logged from the grid.
                If Recipient.Send Then
                    If Recipient.Send And Not Recipient.EmailSent Then
                        Continue For
                    End If

                    If Not Recipient.IsLogged Then
                        If Not String.IsNullOrEmpty(Recipient.ItemId) Then
                            ' IsLogged is set right after each write, so calling CreateLogs again
                            ' does not write a second entry for the same recipient.
                            Datasource.CreateLog(Recipient.TypeValue, Recipient.ItemId, "E-Mail: " & subject, content, 3, Date.Now, "")
                            Recipient.IsLogged = True
                        End If
                    End If

                End If

            Next


            '' otherwise we can't do this for interactive lists.
            '' the communications have no reference to the recipient grid.

            For Each recipient In LoggingList
                ' Entries already logged on an earlier call are skipped, so repeat calls are
                ' harmless for them.
                If recipient.IsLogged Then Continue For
                If Not String.IsNullOrEmpty(recipient.ItemId) Then

                    Datasource.CreateLog(recipient.TypeValue, recipient.ItemId, "E-Mail: " & subject, content, 3, Date.Now, "")
                    recipient.IsLogged = True
                End If

            Next

            ''' we have to update the logitem datasets, bespoke logging.
            ''' we've done that above, but only because the log item requires an ID that we don't have


            Dim LD As DataSet = Datasource.GetDataset()

            ' The three tables must exist in the returned dataset; a missing name makes Tables
            ' return Nothing, and Clear then throws into the handler below.
            LD.Tables("LogItems").Clear()
            LD.Tables("LogData").Clear()
            LD.Tables("LogDataIndex").Clear()


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            Cursor.Current = Cursors.Default
        End Try

        '' this should not update the data because we've already done that, if we do then duplicates are entered.

    End Sub

    ''' <summary>
    ''' Adds one EmailSent journal entry per sent recipient, storing the address, ItemId and name.
    ''' Save and Clear still run when the list is non-empty but nobody was sent.
    ''' </summary>
    Public Sub CreateJournals()

        '' this bit is better done at 'send' because it ties up with the email address at that point.
        '' however it could be moved to here.

        If recipientsList1.Count = 0 Then Exit Sub

        Dim LogRecord As Object
        Dim journalObj As Object = RSObjectModel.Application.Factory.JournaliserObj

        For Each recipient In RecipientsList

            If recipient.EmailSent Then
                '' only do this if recipient is sent.
                LogRecord = journalObj.NewJournalEntry(RRdata.JournalEvent.EmailSent)
                LogRecord.Text = recipient.EmailAddr
                LogRecord.EntityId = recipient.ItemId
                ' Single quotes in the name are doubled before being handed to the journal.
                LogRecord.Name = recipient.ItemName.Replace("'", "''")
            End If
        Next

        ' One Save covers all entries created in the loop; Clear then empties the journaliser for
        ' its next use.
        journalObj.Save()
        journalObj.Clear()

    End Sub

    Public Sub CreateCallBacks(ByVal subject As String)

        '' find out the next working date, today + 1 day.
        '' create a call back for each of the recipients.

        '' but we only use for those that are actually created.

        Try

            ' Returns without loading or saving anything unless at least one sent recipient has an
            ' ItemId.
            If recipientsList1.LongCount(Function(p) p.ItemId <> "" And p.EmailSent = True) = 0 Then Return

            Dim TableNamesCollection As New ArrayList()
            TableNamesCollection.Add("DiaryTable")

            Dim DS As DataSet = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(TableNamesCollection)

            TableNamesCollection = Nothing

            Dim DR As DataRow
            Dim UserId As String
            Dim counter As Integer = 0
            Dim nextday As Date = Date.Now.AddDays(1)

            ' The follow-up goes on the next day, moved to Monday when that day is a Saturday or
            ' Sunday. Run on a Friday, the call is booked for the Monday three days later.
            If nextday.DayOfWeek = DayOfWeek.Saturday Then
                nextday = nextday.AddDays(2)
            ElseIf nextday.DayOfWeek = DayOfWeek.Sunday Then
                nextday = nextday.AddDays(1)
            End If

            ' Bookings are capped at 20 per day. If run on a Thursday with 45 eligible recipients,
            ' 20 go on Friday, 20 on Monday and 5 on Tuesday.
            For Each recipient In recipientsList1

                ' Unsent recipients and those without an ItemId, such as UnKnownRecipient entries,
                ' get no call-back and do not count toward the 20.
                If Not recipient.EmailSent Or String.IsNullOrEmpty(recipient.ItemId) Then Continue For

                DR = DS.Tables("DiaryTable").NewRow
                ' The first column takes a new key from the factory for each row.
                DR(0) = RSObjectModel.Application.Factory.GetStringKey
                DR("ItemDate") = nextday
                DR("Icon") = 3
                DR("Type") = 3
                DR("Regdate") = Date.Now
                DR("TaskCompleted") = False
                DR("ContactId") = recipient.ItemId
                UserId = RSObjectModel.Application.Factory.GetUserRecord(0).ToString
                DR("UserId") = UserId
                DR("Username") = RSObjectModel.Application.LoginName
                DR("Descriptor") = "Emailed"
                DR("Subject") = subject
                DR("Text") = subject
                DS.Tables("DiaryTable").Rows.Add(DR)

                counter += 1

                If counter = 20 Then
                    nextday = nextday.AddDays(1)
                    ' Only Saturday needs checking here, because the date is always a weekday
                    ' before this one-day step; stepping from Friday lands on Saturday and moves
                    ' to Monday.
                    If nextday.DayOfWeek = DayOfWeek.Saturday Then
                        nextday = nextday.AddDays(2)
                    End If
                    counter = 0
                End If


            Next

            '' must save no matter below.
            If DS.Tables("DiaryTable").Rows.Count > 0 Then
                Cursor.Current = Cursors.WaitCursor
                ' GetChanges passes only the newly added diary rows to SaveData.
                RSObjectModel.Application.DataService.Datasave.SaveData(DS.GetChanges)
            End If

            DS.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Nothing or empty content gives "". An empty Id returns the content unchanged and skips
    ''' BodyPlusEscapeChars. Any lookup error shows a message and returns "".
    ''' </summary>
    Public Function SetSalutation(ByVal Id As String, ByVal content As String) As String

        '' replace [FirstName], [Title] and [LastName]

        If String.IsNullOrEmpty(content) Then Return ""

        Dim Body As New System.Text.StringBuilder()

        Body.Append(content)

        If String.IsNullOrEmpty(Id) Then
            Return Body.ToString
        End If

        Try

            ' Each test reads the original content, but the replacement acts on the builder, which
            ' may already hold substituted values.
            If content.Contains("[FirstName]") Then
                Body.Replace("[FirstName]", GetItem(Id, "FirstName"))
            End If

            If content.Contains("[Title]") Then
                Body.Replace("[Title]", GetItem(Id, "Title"))
            End If

            If content.Contains("[LastName]") Then
                Body.Replace("[LastName]", GetItem(Id, "LastName"))
            End If

            If content.Contains("[DisplayName]") Then
                Body.Replace("[DisplayName]", GetItem(Id, "DisplayName"))
            End If


            If content.Contains("[JobTitle]") Then
                Body.Replace("[JobTitle]", GetItem(Id, "JobTitle"))
            End If

            If content.Contains("[Company]") Then
                Body.Replace("[Company]", GetItem(Id, "Company"))
            End If

            If content.Contains("[EMailAddress]") Then
                ' The address value is trimmed; the other fields are inserted as stored.
                Body.Replace("[EMailAddress]", GetItem(Id, "EMail").Trim)
            End If

            If content.Contains("[FirstName]") Then
                Body.Replace("[FirstName]", GetItem(Id, "FirstName"))
            End If

        Catch ex As Exception

            MessageBox.Show(ex.ToString())
            Return ""

        End Try

        ' Escaping runs after substitution, so accented characters from contact fields are
        ' converted too.
        Return BodyPlusEscapeChars(Body.ToString)

    End Function

    ''' <summary>
    ''' Text with no "[" is returned unchanged. Unlike SetSalutation, this method does not check the
    ''' Id for empty, does no HTML escaping, and accepts [aka] for AlsoKnownAs but not
    ''' [EMailAddress]. A Nothing subject throws on Contains.
    ''' </summary>
    Public Function SetSubject(Id As String, subject As String) As String

        '' has no scope for [git] at this point because the recipient represents a single record.

        Dim stb As Text.StringBuilder

        If Not subject.Contains("[") Then Return subject

        stb = New Text.StringBuilder()
        stb.Append(subject)

        If subject.Contains("[Title]") Then
            stb.Replace("[Title]", GetItem(Id, "Title"))
        End If

        If subject.Contains("[FirstName]") Then
            stb.Replace("[FirstName]", GetItem(Id, "FirstName"))
        End If

        If subject.Contains("[LastName]") Then
            stb.Replace("[LastName]", GetItem(Id, "LastName"))
        End If
        If subject.Contains("[DisplayName]") Then
            stb.Replace("[DisplayName]", GetItem(Id, "DisplayName"))
        End If
        If subject.Contains("[JobTitle]") Then
            stb.Replace("[JobTitle]", GetItem(Id, "JobTitle"))
        End If
        If subject.Contains("[Company]") Then
            stb.Replace("[Company]", GetItem(Id, "Company"))
        End If
        If subject.Contains("[aka]") Then
            stb.Replace("[aka]", GetItem(Id, "AlsoKnownAs"))
        End If
        Return stb.ToString

    End Function

    ''' <summary>
    ''' Always reads the Contacts table, whatever kind of item the Id belongs to. A missing value or
    ''' DBNull becomes "", so callers never receive Nothing.
    ''' </summary>
    Public Function GetItem(Id As String, item As String) As String

        Dim val = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, item)
        If val Is Nothing Or val Is DBNull.Value Then
            Return ""
        End If
        Return val.ToString

    End Function

    ''' <summary>
    ''' Swaps each listed character for a named or numeric HTML entity. "&amp;" itself is left
    ''' alone, so entities already in the text pass through. Passes run in order, so for É, ä and ß,
    ''' which appear twice, the earlier mapping is what ends up in the output.
    ''' </summary>
    Public Function BodyPlusEscapeChars(ByVal body As String) As String

        Dim sb As New Text.StringBuilder
        sb.Append(body)

        sb.Replace("£", "&pound;")
        sb.Replace("ó", "&oacute;")
        sb.Replace("€", "&euro;")
        sb.Replace("í", "&iacute;")
        sb.Replace("ú", "&uacute;")

        sb.Replace("Á", "&Aacute;")
        sb.Replace("Ó", "&Oacute;")
        sb.Replace("Ú", "&Uacute;")
        sb.Replace("é", "&eacute;")
        sb.Replace("É", "&Eacute;")

        sb.Replace("Ą", "&#260;")
        sb.Replace("ą", "&#261;")
        sb.Replace("Ę", "&#280;")
        sb.Replace("ę", "&#281;")
        sb.Replace("Ć", "&#262;")

        sb.Replace("ć", "&#263;")
        sb.Replace("Ł", "&#321;")
        sb.Replace("ł", "&#322;")
        sb.Replace("Ń", "&#323;")
        sb.Replace("ń", "&#324;")

        sb.Replace("Ś", "&#346;")
        sb.Replace("ś", "&#347;")
        sb.Replace("Ź", "&#377;")
        sb.Replace("ź", "&#378;")
        sb.Replace("Ż", "&#379;")

        sb.Replace("ż", "&#380;")

        sb.Replace("Ä", "&#196;")
        sb.Replace("ä", "&#228;")
        sb.Replace("É", "&#201;")
        sb.Replace("Ö", "&#214;")
        sb.Replace("ß", "&#223;")

        sb.Replace("«", "&#171;")
        sb.Replace("»", "&#187;")
        sb.Replace("„", "&#132;")
        sb.Replace("°", "&#176;")
        sb.Replace("Ü", "&Uuml;")
        sb.Replace("ß", "&szlig;")
        sb.Replace("ä", "&auml;")
        sb.Replace("ü", "&uuml;")
        sb.Replace("ö", "&ouml;")

        sb.Replace("Í", "&#205;")
        sb.Replace("Ñ", "&#209;")
        sb.Replace("ñ", "&#241;")
        sb.Replace("¿", "&#191;")
        sb.Replace("¡", "&#161;")
        sb.Replace("₧", "&#8359;")
        sb.Replace("á", "&#225;")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' After this, RecipientsList and GetEmailList return Nothing, and any method that loops over
    ''' the grid list throws.
    ''' </summary>
    Public Sub CloseDown()
        recipientsList1 = Nothing
    End Sub


End Class
