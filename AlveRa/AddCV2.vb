' Collects CV files into the NewCVs folder, uploads them to the file server under a CVDatabase
' subfolder named for the current month, and can turn a single CV into a new candidate contact.
' Load fixes that month folder name and reads the CV parsing service settings. Sending lists the
' folder into dtFiles, then uploads, journals and deletes each file. Candidate creation uploads
' the CV, parses the service's XML into a Candidate, checks for duplicates, inserts a Contacts row
' and opens a Contact2 form; DocumentAdded then hands the CV to that form. CloseQuery must run to
' detach the application-level style handler.
Imports Microsoft.Office.Interop
Imports System.IO
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Docking


Public Class AddCV2
    Private Datasource As BusinessComponent
    Private bAttach As Boolean = False
    Private attach As Crownwood.DotNetMagic.Docking.Content
    ''' <summary>
    ''' Service rows of type 22; only the first row is used, for its connection string, logon name
    ''' and expiry date.
    ''' </summary>
    Private dtServices As DataTable
    Private sFileRef As String
    Private sCurrentFolder As String
    Private alGrid As ArrayList = New ArrayList
    Private alGrid1 As ArrayList = New ArrayList
    ''' <summary>
    ''' In-memory list of the files currently in NewCVs; its columns are created once by FileTable
    ''' in Load, and DisplayFiles rebuilds its rows.
    ''' </summary>
    Private dtFiles As New DataTable("Files")
    ''' <summary>
    ''' Relative server path of the CV being turned into a candidate, kept so DocumentAdded can pass
    ''' it to the new Contact2 form.
    ''' </summary>
    Private sFileOnServer As String
    ''' <summary>
    ''' Local path of that same CV, deleted by DocumentAdded once the contact form has taken it.
    ''' </summary>
    Private cvDragged As String
    ''' <summary>
    ''' Candidate built from the parsed CV; reset to Nothing before each parse and after each insert
    ''' or failure.
    ''' </summary>
    Private cand As Candidate = Nothing
    ''' <summary>
    ''' Six-character month folder name, two-digit month then four-digit year, shared by single and
    ''' batch uploads.
    ''' </summary>
    Private sMonthFolder As String

    Public Event CVsAdded As EventHandler
    ''' <summary>
    ''' Shows the NewCVs folder in the embedded browser and prepares the file table and service
    ''' settings before any button can be used.
    ''' </summary>
    Private Sub AddCV2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(sNewCVs)
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        FileTable()
        dtServices = DataServer.SQLQuery("Select ConnectionString, LogonName, ExpiryDate From Services Where ServiceType=22")
        Dim currCult As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' The culture is switched to en-US so the month and year come from the Gregorian
            ' calendar whatever the user's regional settings; Finally restores the original
            ' culture even if formatting fails.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            sMonthFolder = Date.Today.ToString("MMyyyy")
        Catch ex As Exception
        Finally
            'set it back
            System.Threading.Thread.CurrentThread.CurrentCulture = currCult
        End Try
    End Sub
    ''' <summary>
    ''' Uploads first, so the CV reaches the server even when parsing is skipped or fails.
    ''' Afterwards it either opens a pre-filled contact (via CreateCandidate), stops, or falls
    ''' through to open a blank New Candidate form.
    ''' </summary>
    Private Sub OnCreateCandidate(ByVal CVRef As String)

        cand = Nothing
        cvDragged = CVRef
        ' For a CVRef of C:\x\Smith.docx this gives CVDatabase\<month folder>\Smith.docx.
        sFileOnServer = "CVDatabase\" & sMonthFolder & "\" & System.IO.Path.GetFileName(CVRef)
        Cursor.Current = Cursors.WaitCursor
        Dim bSaved As Boolean = FileServer.SaveToFileServer(CVRef, sFileOnServer)
        ' An upload failure only warns; parsing still goes ahead for supported types.
        If bSaved = False Then
            MessageBox.Show("Error transfering CV to database")
        End If
        Cursor.Current = Cursors.Default
        Select Case System.IO.Path.GetExtension(CVRef).ToLower
            Case ".doc", ".rtf", ".txt", ".htm", ".docx", ".pdf"
                Try
                    ' Exit Try with no usable service row skips parsing, but control still reaches
                    ' the blank New Candidate form below.
                    If dtServices.Rows.Count = 0 Then Exit Try
                    Dim r As DataRow = dtServices.Rows(0)
                    If r.IsNull("ExpiryDate") Then Exit Try
                    ' Only the date part is compared, so a service expiring today is still used.
                    If CDate(r("ExpiryDate")).Date < Date.Today Then
                        MessageBox.Show("Daxtra CV parsing service has expired")
                        Exit Try

                    End If
                    cand = Nothing
                    Cursor.Current = Cursors.WaitCursor
                    Dim s As New DaxtraServices.CVXtractorService(r("ConnectionString").ToString, r("LogonName").ToString, False)
                    Dim xout As String = s.ProcessCV(CVRef)
                    Dim doc As XDocument = XDocument.Parse(xout)
                    ' Each PersonName becomes a Candidate, with placeholder text for any missing
                    ' name part; names(0) throws when the XML has no PersonName, which the Catch
                    ' reports before the blank form opens.
                    Dim names = From item In doc.Descendants("PersonName") Select New Candidate() With {
                                                    .FirstName = If(item.Element("GivenName") IsNot Nothing, item.Element("GivenName").Value, "FirstName"),
                                                    .LastName = If(item.Element("FamilyName") IsNot Nothing, item.Element("FamilyName").Value, "LastName"),
                                                    .DisplayName = If(item.Element("FormattedName") IsNot Nothing, item.Element("FormattedName").Value, "DisplayName")}
                    cand = names(0)
                    Dim notes = From item In doc.Descendants("ExecutiveSummary") Select item
                    If (notes.Any) Then
                        ' The loop overwrites, so the last ExecutiveSummary wins.
                        For Each x In notes
                            cand.Notes = x.Value
                        Next
                    End If
                    Dim adrs = From item In doc.Descendants("ContactInfo") Select item

                    If (adrs.Any) Then
                        ' Only the first SubscriberNumber of each Mobile is taken, but the outer
                        ' loop continues, so the last Mobile element's number is kept, with a
                        ' leading 0 added.
                        For Each add In adrs.Descendants("Mobile")
                            For Each num In add.Elements("SubscriberNumber")
                                cand.MobileTel = "0" + num.Value
                                Exit For
                            Next
                        Next

                    End If
                    adrs = From item In doc.Descendants("Telephone") Select item
                    If (adrs.Any) Then
                        ' Same pattern as the mobile number: the last Telephone element's first
                        ' SubscriberNumber ends up as HomeTel, without a prefix.
                        For Each add In adrs
                            For Each num In add.Elements("SubscriberNumber")
                                cand.HomeTel = num.Value
                                Exit For
                            Next
                        Next
                    End If

                    ' For address lines, country, city, region and postcode, Exit For keeps only
                    ' the first match anywhere in the document.
                    adrs = From item In doc.Descendants("AddressLine") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            cand.AddressLine1 = x.Value
                            Exit For
                        Next
                    End If
                    adrs = From item In doc.Descendants("CountryCode") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            cand.Country = x.Value
                            Exit For
                        Next
                    End If
                    adrs = From item In doc.Descendants("Municipality") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            cand.City = x.Value
                            Exit For
                        Next
                    End If
                    adrs = From item In doc.Descendants("Region") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            cand.County = x.Value
                            Exit For
                        Next
                    End If

                    adrs = From item In doc.Descendants("PostalCode") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            cand.Postcode = x.Value
                            Exit For
                        Next
                    End If
                    adrs = From item In doc.Descendants("ContactInfo") Select item
                    If (adrs.Any) Then
                        ' Only the first e-mail address found under any ContactInfo is used.
                        For Each add In adrs.Descendants("InternetEmailAddress")
                            cand.Email = add.Value
                            Exit For
                        Next

                    End If

                    adrs = From item In doc.Descendants("Competency") Select item

                    If (adrs.Any) Then
                        For Each x In adrs
                            ' Every Competency adds a skill; one without a name attribute throws,
                            ' and the Catch abandons the whole parse.
                            cand.Skills.Add(x.Attribute("name").Value)
                        Next
                    End If

                    adrs = From item In doc.Descendants("Title") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            ' The first non-empty Title is kept; later ones are ignored. OrgName
                            ' below follows the same rule for Company.
                            If String.IsNullOrEmpty(cand.JobTitle) Then cand.JobTitle = x.Value
                        Next
                    End If
                    adrs = From item In doc.Descendants("OrgName") Select item
                    If (adrs.Any) Then
                        For Each x In adrs
                            If String.IsNullOrEmpty(cand.Company) Then cand.Company = x.Value
                        Next
                    End If

                    ' 0 means the contact was saved and opened, 1 means the user stopped at the
                    ' duplicate prompt; both end here. -1 falls through to the blank form.
                    Select Case CreateCandidate()
                        Case 0, 1
                            Exit Sub
                        Case -1
                    End Select

                Catch ex As Exception
                    MessageBox.Show("Error processing CV " & ex.ToString)
                    cand = Nothing
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            Case Else
                ' For other file types the local copy is deleted only when the upload succeeded,
                ' so a failed upload leaves the file in place.
                If bSaved = False Then Exit Sub
                MessageBox.Show("Cannot create candidate from CV from this file type - file transfered to CV database")
                System.IO.File.Delete(CVRef)
                Exit Sub
        End Select
        ' Removing before adding keeps exactly one subscription, so DocumentAdded fires once for
        ' the form about to open.
        RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
        With DisplayForms
            .ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
        End With
    End Sub
    ''' <summary>
    ''' One-shot handler: it unsubscribes itself first so documents added later do not receive the
    ''' same CV. The local file is deleted only when Contact2.ProcessCV reports success.
    ''' </summary>
    Private Sub DocumentAdded(ByVal collection As RSObjectModel.CollectionBase, ByVal e As RSObjectModel.ItemEventArgs)

        RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded

        Dim frm As Contact2 = CType(CType(e.Item, RSObjectModel.Document).Inspector, Contact2)
        If frm.ProcessCV(cvDragged, sFileOnServer) Then
            System.IO.File.Delete(cvDragged)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Returns 1 when the user rejects a possible duplicate, 0 after a successful insert and form
    ''' open, and -1 on insert failure or error. The e-mail check runs before the Try, so an
    ''' exception there reaches the caller's Catch.
    ''' </summary>
    Private Function CreateCandidate() As Integer
        Dim sCheck As String = "Select DisplayName From Contacts Where Email = '{0}'"
        Dim sCheck1 As String = "Select DisplayName From Contacts Where MobileTel Like '%{0}%'"
        Dim dtCheck As DataTable = Nothing
        ' E-mail takes precedence; the mobile check runs only when there is no e-mail.
        If Not String.IsNullOrEmpty(cand.Email.ToString) Then
            dtCheck = DataServer.SQLQuery(String.Format(sCheck, cand.Email.Trim.Replace("'", "''")))

            If dtCheck.Rows.Count > 0 Then
                If (MessageBox.Show("The contact " & dtCheck.Rows(0)("DisplayName").ToString & " is a possible duplicate - Continue ?", "Duplicate Check", MessageBoxButtons.YesNo) = DialogResult.No) Then Return 1
            End If
        Else
            If Not String.IsNullOrEmpty(cand.MobileTel) Then
                ' Quotes are doubled for the SQL literal, and the Like pattern matches the number
                ' anywhere in a stored mobile value.
                dtCheck = DataServer.SQLQuery(String.Format(sCheck1, cand.MobileTel.Trim.Replace("'", "''")))

                If dtCheck.Rows.Count > 0 Then
                    If (MessageBox.Show("The contact " & dtCheck.Rows(0)("DisplayName").ToString & " is a possible duplicate - Continue ?", "Duplicate Check", MessageBoxButtons.YesNo) = DialogResult.No) Then Return 1
                End If
            End If
        End If

        If Not (dtCheck Is Nothing) Then dtCheck.Dispose()
        Dim sSql As New System.Text.StringBuilder
        sSql.Append("Insert Into Contacts (")
        sSql.Append("ContactId, Descriptor, Type, Username, FirstName, LastName, DisplayName, JobTitle, Company,Address1,City, County, Country, Postcode, MobileTel, HomeTel, Email, RegDate, HasSkills, Comments)")
        ' {0} is the new key, {1} the login name, {2}–{14} the parsed fields, {15} the
        ' registration time and {16} the notes; Descriptor 2, Type Candidate and HasSkills false
        ' are fixed.
        sSql.Append("Values (N'{0}',2,N'Candidate',N'{1}',N'{2}',N'{3}',N'{4}',N'{5}',N'{6}',N'{7}',N'{8}',N'{9}',N'{10}',N'{11}',N'{12}',N'{13}',N'{14}','{15}','false',N'{16}')")

        ' The culture is switched for the insert's formatting; Finally sets the thread culture
        ' back.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try

            Cursor.Current = Cursors.WaitCursor
            Dim sNotes As New System.Text.StringBuilder

            ' For a core company the notes come from the template named in the Settings row with
            ' Id 79 and IntValue1 2, and the parsed summary and skills are not stored.
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then

                Dim r As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select("Id = 79 AND IntValue1 = 2")
                If r.Length > 0 Then
                    Dim sTemplate As String = "Templates\Documents\" & r(0)("StrValue2").ToString
                    If DataFiles.FileExists(sTemplate) Then
                        sNotes.Append(DataFiles.GetFileAsString(sTemplate))
                    End If

                End If
            Else
                Dim r As DataRow() = dtSettings.Select
                ' Without a setting row of Id 231, the notes are the summary, a blank line, then
                ' one skill per line; with one, they stay empty.
                If r.Count(Function(p) p("Id") = 231) = 0 Then
                    sNotes.Append(cand.Notes.ToString)
                    sNotes.Append(System.Environment.NewLine)
                    sNotes.Append(System.Environment.NewLine)
                    For Each sk As String In cand.Skills
                        sNotes.Append(sk & System.Environment.NewLine)
                    Next

                Else
                    sNotes.Append(String.Empty)
                End If

            End If
            cand.ContactId = RSObjectModel.Application.Factory.GetStringkey()

            ' The timestamp keeps minutes but forces seconds to 00. Notes are cut to 3500
            ' characters before quotes are doubled, so the limit counts the text as stored.
            Dim s1 As String = String.Format(sSql.ToString, cand.ContactId.ToString.Replace("'", "''"), RSObjectModel.Application.LoginName.ToString.Replace("'", "''"), cand.FirstName.ToString.Replace("'", "''"), cand.LastName.ToString.Replace("'", "''"), cand.DisplayName.ToString.Replace("'", "''"), cand.JobTitle.ToString.Replace("'", "''"), cand.Company.ToString.Replace("'", "''"), cand.AddressLine1.ToString.Replace("'", "''"), cand.City.ToString.Replace("'", "''"), cand.County.ToString.Replace("'", "''"), cand.Country.ToString.Replace("'", "''"), cand.Postcode.ToString.Replace("'", "''"), cand.MobileTel.ToString.Replace("'", "''"), cand.HomeTel.ToString.Replace("'", "''"), cand.Email.ToString.Replace("'", "''"), Date.Now.ToString("yyyy-MM-ddTHH:mm:00"), StringLimit(sNotes.ToString, 3500).ToString.Replace("'", "''"))
            ' On success the saved contact opens in Contact2, with DocumentAdded attached the same
            ' way as for a blank form.
            If DataSave.SQLNonQuery(s1) Then
                RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
                AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
                With DisplayForms
                    .ShowForm(GetType(Contact2), cand.DisplayName.ToString, cand.ContactId, RRModule.Candidates)
                End With

                cand = Nothing
                Return 0
            Else
                cand = Nothing
                Return -1
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return -1
        Finally
            Cursor.Current = Cursors.Default
            System.Threading.Thread.CurrentThread.CurrentCulture = currentCulture
        End Try
    End Function
    ''' <summary>
    ''' Returns the string unchanged when it fits, otherwise its first len characters; for example
    ''' 5000 characters with len 3500 gives characters 0–3499.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer)
        If str.Length <= len Then
            StringLimit = str
        Else
            StringLimit = str.Substring(0, len)
        End If

    End Function

    Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' Only the empty style name has a case, and it does nothing.
    ''' </summary>
    Private Sub Style(Style As String)
        Select Case Style
            Case ""

        End Select
    End Sub
    ''' <summary>
    ''' Index 0 browses for files and index 1 sends the folder's contents.
    ''' </summary>
    Private Sub ActionPanelSelect(ByVal Index As Integer)
        Select Case Index
            Case 0 'Browse
                BrowseFiles()
            Case 1 'Send
                CVSend()
        End Select
    End Sub
    ''' <summary>
    ''' Copies the chosen files into NewCVs without overwriting, then refreshes the list. A file
    ''' that fails to copy is reported and the rest continue; any other error is swallowed, and the
    ''' dialog is always disposed.
    ''' </summary>
    Private Sub BrowseFiles()
        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog
        End If
        OpenFileDialog1.InitialDirectory = sMyDocs
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Filter = "CV files(*.htm;*.doc;*.rtf;*.txt;*.docx;*.pdf;*.ppt)|*.htm;*.doc;*.rtf;*.txt;*.docx;*.pdf;*.ppt"

        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select one or more CVs"
        Try
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then

                Dim sFile() As String = OpenFileDialog1.FileNames
                If sFile.Length = 0 Then
                    Exit Sub
                End If
                For Each f As String In sFile
                    If System.IO.File.Exists(f) Then
                        Try
                            ' File.Copy without overwrite throws IOException when a file of that
                            ' name is already in NewCVs.
                            System.IO.File.Copy(f, sNewCVs & System.IO.Path.GetFileName(f))
                        Catch ex As System.IO.IOException
                            MessageBox.Show(System.IO.Path.GetFileName(f) & " could not be copied to NewCVs")
                        End Try
                    End If
                Next
            End If

        Catch
        Finally
            OpenFileDialog1.Dispose()
            OpenFileDialog1 = Nothing
        End Try

        DisplayFiles()
    End Sub
    ''' <summary>
    ''' Rebuilds dtFiles from the current contents of NewCVs; column 0 holds the full path, which
    ''' CVSend uploads and deletes. A folder that cannot be read leaves the table empty and shows a
    ''' message.
    ''' </summary>
    Private Sub DisplayFiles()
        dtFiles.Clear()
        Try
            sFileRef = sNewCVs
            Dim d As New System.IO.DirectoryInfo(sNewCVs)
            d.GetFiles()
            Dim dr As DataRow
            For Each i As System.IO.FileInfo In d.GetFiles()
                If IsDate(i.CreationTime) Then
                    dr = dtFiles.NewRow
                    dr(0) = i.FullName
                    dr("Transfer") = True
                    dr("DateCreated") = i.CreationTime
                    dr("Size") = i.Length
                    dr("Extension") = i.Extension.ToString
                    dtFiles.Rows.Add(dr)
                End If
            Next
            Cursor.Current = Cursors.Default
        Catch
            Cursor.Current = Cursors.Default
            MessageBox.Show("Cannot read files in NewCVs")
        End Try

    End Sub
    ''' <summary>
    ''' Builds the six columns DisplayFiles fills by name; it must run once before DisplayFiles,
    ''' which Load ensures.
    ''' </summary>
    Private Sub FileTable()

        Dim d As New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.String")
        d.ColumnName = "FileName"
        dtFiles.Columns.Add(d)

        d = New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.Boolean")
        d.ColumnName = "Transfer"
        dtFiles.Columns.Add(d)

        d = New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.DateTime")
        d.ColumnName = "DateCreated"
        dtFiles.Columns.Add(d)

        d = New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.Int32")
        d.ColumnName = "Size"
        dtFiles.Columns.Add(d)

        d = New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.String")
        d.ColumnName = "Extension"
        dtFiles.Columns.Add(d)

        d = New System.Data.DataColumn
        d.DataType = System.Type.GetType("System.Boolean")
        d.ColumnName = "AlreadyExists"
        dtFiles.Columns.Add(d)

    End Sub
    ''' <summary>
    ''' Refreshes the list first, so exactly the files present now are sent. Each file is uploaded,
    ''' journalled with its server path as text, and deleted locally; a failed upload skips that
    ''' file and leaves it in the folder.
    ''' </summary>
    Private Sub CVSend()

        Try
            If DataFiles Is Nothing Then
                MessageBox.Show("CV Service not available")
                Exit Sub
            End If

            Dim dr As DataRow
            Dim dt As Date
            Dim iMobileNo As Integer
            Dim sRef As String

            dt = Now()
            dt = dt.Date
            iMobileNo = dt.Year
            sRef = iMobileNo.ToString

            DisplayFiles()

            If dtFiles.Rows.Count = 0 Then
                MessageBox.Show("There are no files in NewCVs folder")
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            For Each dr In dtFiles.Rows
                Try
                    Try

                        Dim path As String = "CVDatabase\" & sMonthFolder & "\" & System.IO.Path.GetFileName(dr(0))

                        Dim b As Boolean
                        b = FileServer.SaveToFileServer(dr(0), path)
                        If b = False Then
                            MessageBox.Show("Error transfering " & System.IO.Path.GetFileName(dr(0)) & " to database")
                            Continue For
                        End If

                        Dim dr1 As DataRow = DiaryData.AddJournalEntry(RRdata.JournalEvent.AddCV, 1)
                        dr1("Text") = path
                        dr1.EndEdit()

                        ' The local file is removed only after both the upload and the journal
                        ' entry succeed.
                        System.IO.File.Delete(dr(0))
                    Catch ex As System.IO.IOException
                        ' A locked file raises IOException here and stays in NewCVs for a later
                        ' send.
                        MessageBox.Show(System.IO.Path.GetFileName(dr(0)) & " may be being used by another program")
                    Catch ex As Exception
                        MessageBox.Show("Error in CV file copy " & ex.ToString)
                    End Try

                Finally
                    Cursor.Current = Cursors.Default
                End Try
            Next
            ' Refreshing again shows only the files that were not sent; the completion message
            ' appears whatever the per-file results.
            DisplayFiles()
            MessageBox.Show("CVs Added to Database")
            RSObjectModel.Application.ShowStatus(Me, "Ready")
        Catch
        End Try
    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        BrowseFiles()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        CVSend()

    End Sub

    ''' <summary>
    ''' Creates a candidate from one CV chosen in NewCVs; the filter leaves out .ppt, which the
    ''' parsing switch would not handle either.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If OpenFileDialog1 Is Nothing Then
            OpenFileDialog1 = New OpenFileDialog
        End If
        OpenFileDialog1.InitialDirectory = sNewCVs
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Filter = "CV files(*.htm;*.doc;*.rtf;*.txt;*.docx;*.pdf)|*.htm;*.doc;*.rtf;*.txt;*.docx;*.pdf"

        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select a CV from new Candidate"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            OnCreateCandidate(OpenFileDialog1.FileName)
        End If

        OpenFileDialog1.Dispose()
        OpenFileDialog1 = Nothing

    End Sub

    ''' <summary>
    ''' Loads the new CVs into the e-mail extraction dialog before showing it modally.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim ef As New ExtractEmailAddresses
        ef.GetNewCVs()
        ef.ShowDialog()
        ef.Dispose()
    End Sub
    ''' <summary>
    ''' Releases the dialog and browser references and detaches the application style handler so the
    ''' application event no longer holds this form; it always allows the close.
    ''' </summary>
    Public Function CloseQuery() As Boolean

        If (Not OpenFileDialog1 Is Nothing) Then OpenFileDialog1.Dispose()

        Me.WebBrowser1 = Nothing
        cand = Nothing
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        Return True
    End Function


End Class
