' Event handlers for the main window's menus and toolbar buttons. Most handlers either open a
' modal dialog that they create, show and dispose, or pass a form type and caption to
' DisplayForms.ShowForm, whose return value some callers cast back to the form type to call it
' directly. Privileged actions first cast RSObjectModel.Application.Settings to Settings and stop
' with a message unless IsAdministrator or IsManager is set. Some handlers do more work here:
' importing an XML data set and saving it, clearing hot lists with SQL deletes, starting the
' text-message service, and rebuilding the recently viewed items list from alContacts. The ID
' search box and findId are set together by four menu items.
Imports System.Data.SqlClient
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Common
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ServiceProcess
Imports System.IO
Imports System.ComponentModel

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Xml

Imports Microsoft.Office.Interop.Word
Imports DevExpress.XtraWizard
Imports DevExpress.XtraExport
Imports WinFormHtmlEditor
Imports WDS2
Imports RS2020Operation
Imports CVXtractorService
Imports Newtonsoft.Json
Imports RSFiles2
Imports System.Configuration
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the transfer dialog only while TansferUsersToolStripMenuItem_Click shows it modally;
    ''' that handler creates a new instance on each click and disposes it afterwards.
    ''' </summary>
    Private frmUsers As UserTransfer
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox

    ''' <summary>
    ''' Reads a user-chosen XML file into an empty data set and passes only its changed rows to
    ''' DataSave.SaveData. If reading fails with a constraint error, rows that carry errors are
    ''' renamed and kept. After either catch block, the save still runs on whatever was loaded.
    ''' </summary>
    Private Sub ImportRSFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportRSFileToolStripMenuItem.Click

        Dim dsImport As DataSet = DataServer.GetEmptyDataSet
        Dim sInfo As String
        Dim dc As System.Data.ConstraintException
        ' Running suffix shared across every error row in every table, so no two renamed keys get
        ' the same counter.
        Dim z As Integer
        Dim haserrorstable As DataTable
        Dim hasanerrorrow As DataRow
        Dim i As Integer


        Try
            With OpenFileDialog1
                .InitialDirectory = sMyDocs
                ' The filter lists only .xml files; ReadXml with XmlReadMode.Auto takes the schema
                ' from the file when it contains one, or infers one.
                .Filter = "data files*.xml|*.xml"
                .RestoreDirectory = True
                .Title = "Select a Recruit Studio Import file"

            End With
            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    Cursor.Current = Cursors.WaitCursor
                    dsImport.ReadXml(OpenFileDialog1.FileName, XmlReadMode.Auto)
                Catch dc
                    For Each haserrorstable In dsImport.Tables
                        If haserrorstable.HasErrors Then
                            MessageBox.Show("Constraint error in " & haserrorstable.TableName & " - this is being corrected")
                            For Each hasanerrorrow In haserrorstable.GetErrors
                                hasanerrorrow.Item(0) = "X" + hasanerrorrow.Item(0) + z.ToString
                                hasanerrorrow.ClearErrors()
                                z += 1
                            Next
                        End If

                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try


                ' GetChanges returns only rows added or modified since the last AcceptChanges,
                ' which for a freshly read data set means every row ReadXml loaded.
                sInfo = DataSave.SaveData(dsImport.GetChanges)
                MessageBox.Show("Data Import " & sInfo)
            End If


        Catch socketEx As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service unavailable")
        Catch ex As Exception
            MessageBox.Show("Error in Import " & ex.ToString)
        Finally
            dsImport.Dispose()
            OpenFileDialog1.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub ImportExcelXMToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportExcelXMToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(ImportExcel), "Import Data")
    End Sub

    Private Sub AddRemoveUsersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddRemoveUsersToolStripMenuItem.Click

        ' Adding or removing users is allowed only when the current settings say the user is an
        ' administrator.
        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Admin user can Add/Remove Users")
            Exit Sub
        End If
        Dim u As UsersEdit = New UsersEdit()
        u.ShowDialog()
        u.Dispose()
    End Sub
    Private Sub TansferUsersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TansferUsersToolStripMenuItem.Click

        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Admin user can transfer users")
            Exit Sub
        End If
        frmUsers = New UserTransfer()
        frmUsers.ShowDialog()
        frmUsers.Dispose()
    End Sub

    Private Sub TextMessagingSetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextMessagingSetupToolStripMenuItem.Click
        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Admin user can set up text messaging")
            Exit Sub
        End If
        Dim sms As New SMSSetup
        sms.ShowDialog()
        sms.Dispose()
    End Sub

    Private Sub StandardSMSTextsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardSMSTextsToolStripMenuItem.Click
        Dim sms As New SMSTexts
        sms.ShowDialog()
        sms.Dispose()
    End Sub

    Private Sub MoveAssignedCVsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveAssignedCVsToolStripMenuItem.Click
        If MessageBox.Show("Are you sure you want to move the assigned CVs to an alternative folder ?", "Move CVs", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = vbNo Then
            Exit Sub
        End If
        ' ShowForm returns the form it displayed, so the cast lets this handler start the move on
        ' that same Data Manager instance.
        Dim manager As DataManager = DirectCast(DisplayForms.ShowForm(GetType(DataManager), "Data Manager"), DataManager)
        manager.MoveAssignedCVs()
    End Sub
    Private Sub GetSaveTemplatesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetSaveTemplatesToolStripMenuItem.Click

        ' Templates are gated on the manager flag, not on the administrator flag the neighbouring
        ' handlers use.
        If Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
            MessageBox.Show("Only a Manager user can set up the templates")
            Exit Sub
        End If

        Dim temp As New Templates
        temp.ShowDialog()
        temp.Dispose()
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Admin user can re-skill the candidate records")
            Exit Sub
        End If
        ' Shown modelessly with Show, so this handler returns at once, the form stays open, and it
        ' is not disposed here.
        Dim re As New ReSkill2
        re.Show()


    End Sub

    Private Sub TwitterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TwitterToolStripMenuItem.Click

        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Only Admin user can set up the Twitter service")
            Exit Sub
        End If
        Dim twitter As New TwitterForm
        twitter.ShowDialog()
        twitter.Dispose()


    End Sub

    Private Sub ShowDocumentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowDocumentsToolStripMenuItem.Click
        ' Selects the Documents tab first, then makes the explorer of the same name the
        ' application's active explorer, so the visible tab and the active explorer match.
        leaf2.TabPages.Item("Documents").Selected = True
        RSObjectModel.Application.ActiveExplorer = RSObjectModel.Application.Explorers.Item("Documents")
    End Sub
    Private Sub TutorialVideosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TutorialVideosToolStripMenuItem.Click
        ShowHelp()

    End Sub

    Private Sub Office2003ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Office2003ToolStripMenuItem.Click
        ' Each style handler applies the style to this window and stores the same name in
        ' Settings.UIStyle. Both strings must match exactly for the stored choice to reapply the
        ' same style.
        RSObjectModel.Application.SetStyle(Me, "Office 2003")
        RSObjectModel.Application.Settings.UIStyle = "Office 2003"
    End Sub

    Private Sub IDE2005ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDE2005ToolStripMenuItem.Click
        RSObjectModel.Application.SetStyle(Me, "IDE 2005")
        RSObjectModel.Application.Settings.UIStyle = "IDE 2005"
    End Sub

    Private Sub SilverToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SilverToolStripMenuItem.Click
        RSObjectModel.Application.Settings.UIStyle = "Silver"
        RSObjectModel.Application.SetStyle(Me, "Silver")
    End Sub
    Private Sub EmailerLiteNewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailerLiteNewToolStripMenuItem.Click
        Dim em As Emailer3 = DirectCast(DisplayForms.ShowForm(GetType(Emailer3), "E-Mailer"), Emailer3)

    End Sub
    Private Sub EmailerExtraLitenewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailerExtraLitenewToolStripMenuItem.Click

    End Sub

    Private Sub MyCompaniesHotlistToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyCompaniesHotlistToolStripMenuItem.Click
        ClearHotLists(0)
    End Sub
    Private Sub MyClientsHotListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClientsHotListToolStripMenuItem.Click
        ClearHotLists(1)
    End Sub
    Private Sub MyCandidatesHotListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyCandidatesHotListToolStripMenuItem.Click
        ClearHotLists(2)
    End Sub

    ''' <summary>
    ''' Deletes the current user's hot-list entries for one category: 0 is companies, 1 is clients
    ''' and 2 is candidates, matching the sItems indexes used in the messages. Any value outside 0–2
    ''' fails the sItems lookup before the confirmation is shown.
    ''' </summary>
    Private Sub ClearHotLists(ByVal item As Integer)
        Dim ok As Boolean
        Dim sItems(2) As String
        Dim sHot As String
        Dim sHot2 As String

        sItems(0) = "Companies"
        sItems(1) = "Clients"
        sItems(2) = "Candidates"

        ' Template for clients and candidates: deletes Type 0 entries whose linked contact has a
        ' Descriptor equal to the category number, so item 1 deletes client entries and item 2
        ' deletes candidate entries.
        sHot = "DELETE FROM HotLists FROM HotLists INNER JOIN Contacts ON HotLists.ObjectId = Contacts.ContactId WHERE (HotLists.Type = 0) AND (Contacts.Descriptor = {0}) AND (HotLists.Username = '{1}')"
        ' Template for companies: deletes every Type 1 entry for the user, with no join to
        ' Contacts.
        sHot2 = "DELETE FROM HotLists WHERE (Type = 1) AND (HotLists.Username = '{0}')"

        If MessageBox.Show("Are you sure you want to clear your HotList entries for " & _
              sItems(item) & " ?", "Clear HotList", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = vbNo Then
            Exit Sub
        End If

        Try
            Select Case item
                Case 0
                    ' The login name has each single quote doubled before it is placed inside the
                    ' quoted literal, so a name such as a'b is sent as 'a''b'.
                    ok = RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sHot2, _
                                                           Replace(RSObjectModel.Application.LoginName, "'", "''")))
                Case 1, 2
                    ok = RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sHot, _
                                                           item.ToString, _
                                                           Replace(RSObjectModel.Application.LoginName, "'", "''")))

            End Select
            ' SQLNonQuery reports success as a Boolean; a False result gets a generic failure
            ' message, while a thrown exception shows its full text.
            If ok Then
                MessageBox.Show("Your " & sItems(item) & " HotList has been cleared")
            Else
                MessageBox.Show("Error in HotList clear")

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub NewSearchAndMailingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub ImportLotusAttachmentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportLotusAttachmentsToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(LeadsForm2), "Leads Tracker")
    End Sub

    Private Sub CVSearchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        DisplayForms.ShowForm(GetType(WDSSearch2), "CV Search")
    End Sub

    Private Sub DiaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim diary As IDEDiary = DirectCast(DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
    End Sub

    Private Sub ImportFromOutlookToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFromOutlookToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(OutLookInterface), "Outlook")
    End Sub
    Private Sub VacanciesToWebsiteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VacanciesToWebsiteToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(WebManager), "WebManager")
    End Sub

    Private Sub StartSMSServiceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartSMSServiceToolStripMenuItem.Click
        Dim dt As DataTable
        Dim i As Integer
        Dim sResult As String

        Try
            ' The service is started only when at least one Services row has ServiceType 2; with
            ' none, the handler exits without any message.
            dt = DataServer.SelectFromTable("Services", "ServiceType = 2")
            i = dt.Rows.Count()
            dt.Dispose()
            If i = 0 Then Exit Sub
            ' A new SendSMS object replaces any existing RRdata.SMS. Only the exact reply "OK"
            ' from Connect(2) moves on to the desktop's SMS setup; any other reply is shown to the
            ' user as returned.
            RRdata.SMS = New SendSMS
            sResult = RRdata.SMS.Connect(2)
            If sResult = "OK" Then
                frmDeskTop.SMS()

            Else
                MessageBox.Show(sResult)
            End If

        Catch ex As Exception
            MessageBox.Show("Cannot Start SMS Service ")
        End Try
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim option2 As Options = New Options()
        option2.ShowDialog()
        option2.Dispose()

    End Sub
    Private Sub ShowEmailerFormToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowEmailerFormToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer")
    End Sub
    Private Sub OnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnToolStripMenuItem.Click
        ' Sets the shared validation flag; the two messages describe how long each setting lasts
        ' across restarts.
        RRdata.EmailAddressValidation = True
        MessageBox.Show("Email address validation is On and will remain On when RS is closed and re-opened")
    End Sub

    Private Sub OffToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OffToolStripMenuItem.Click
        RRdata.EmailAddressValidation = False
        MessageBox.Show("Email address validation is temporarily Off. Validation will be On when RS is re-opened")
    End Sub
    Private Sub SalesCallsListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DisplayForms.ShowForm(GetType(CallList), "Call List")
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        Dim supportForm As Support = New Support()
        supportForm.ShowDialog()
        supportForm.Dispose()
    End Sub

    Private Sub DirectDatabaseQueryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirectDatabaseQueryToolStripMenuItem.Click
        DisplayForms.ShowForm(GetType(SQLIssuer), "Direct Search")
    End Sub

    Private Sub ExtractEMailAddressesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtractEMailAddressesToolStripMenuItem.Click

        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("You must be an administrator to use this feature")
            Exit Sub
        End If
        Dim extractForm As ExtractEmailAddresses = New ExtractEmailAddresses()
        extractForm.ShowDialog()
        extractForm.Dispose()
    End Sub
    Private Sub NamedListsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Checks information_schema for a table named collections; if no row comes back, the
        ' database lacks the table the Lists form needs and the form is not opened.
        If RSObjectModel.Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'").Rows.Count = 0 Then
            MessageBox.Show("You must update your database to use this facility")
            Exit Sub
        End If

        DisplayForms.ShowForm(GetType(ListsForm), "Lists")
    End Sub

    Private Sub EnterTelExtensionDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnterTelExtensionDetailsToolStripMenuItem.Click
        Dim tel As TelExtensionDetails = New TelExtensionDetails()
        tel.ShowDialog()
        tel.Dispose()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim abo As About = New About()
        abo.ShowDialog()
        abo.Dispose()
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        ShowHelp()
    End Sub

    Private Sub ShowUserCultureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowUserCultureToolStripMenuItem.Click
        ' Shows, in four separate message boxes, whether the Windows identity is authenticated,
        ' then the directory principal's display name and email, its account domain SID, and its
        ' full SID value. UserPrincipal.Current queries the directory again on each use.
        Dim bIsAuth As Boolean = System.Security.Principal.WindowsIdentity.GetCurrent.IsAuthenticated
        MessageBox.Show("Is authenticated:  " & bIsAuth.ToString)

        MessageBox.Show(System.DirectoryServices.AccountManagement.UserPrincipal.Current.DisplayName & "  " & _
                        System.DirectoryServices.AccountManagement.UserPrincipal.Current.EmailAddress)

        MessageBox.Show(System.DirectoryServices.AccountManagement.UserPrincipal.Current.Sid.AccountDomainSid.ToString)
        MessageBox.Show(System.DirectoryServices.AccountManagement.UserPrincipal.Current.Sid.Value)

    End Sub
    Private Sub WhatsNewInThisVersionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhatsNewInThisVersionToolStripMenuItem.Click

        Dim sFile As String

        ' The file ships in the program's own folder. LoadFile reads it as RTF.
        sFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Docs\WhatsNew.rtf")
        Dim rtf As New RTFPanel
        rtf.RichTextBox1.LoadFile(sFile)
        rtf.ShowDialog()
        rtf.Dispose()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        DisplayForms.ShowForm(GetType(StartForm), "Today Page")
    End Sub

    ''' <summary>
    ''' The drop-down is cleared and rebuilt from alContacts on every click, so it always reflects
    ''' the current recently viewed list.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click
        ToolStripDropDownButton1.DropDownItems.Clear()
        Dim item As ViewedItem
        ' Declared outside the loop, so an item whose type is not 1–4 keeps the previous item's
        ' image; if it comes first, it gets no image.
        Dim im As Bitmap = Nothing

        For Each item In alContacts
            Select Case item.ItemType
                Case 1
                    im = My.Resources.client
                Case 2
                    im = My.Resources.candidate
                Case 3
                    im = My.Resources.company2
                Case 4
                    im = My.Resources.vacancy
            End Select

            ' Every entry is wired to Users_Click, which finds the record again by the entry's
            ' text.
            ToolStripDropDownButton1.DropDownItems.Add(item.Name, im, AddressOf Users_Click)
        Next
    End Sub

    ''' <summary>
    ''' Opens the record behind a clicked drop-down entry by matching the entry's text against each
    ''' ViewedItem name. If several items share a name, each of them is opened. Types 1 and 2 open
    ''' the contact form and pass the item type along; type 3 opens a company and type 4 a vacancy.
    ''' </summary>
    Private Sub Users_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim o As ViewedItem
            For Each o In alContacts
                ' sender is typed as Object, so .text is resolved at run time and relies on late
                ' binding.
                If sender.text = o.Name Then
                    Select Case o.ItemType
                        Case 1, 2
                            DisplayForms.ShowForm(GetType(Contact2), o.Name, o.ItemRef, o.ItemType)
                        Case 3
                            DisplayForms.ShowForm(GetType(Company2), o.Name, o.ItemRef)
                        Case 4
                            DisplayForms.ShowForm(GetType(Vacancy3), o.Name, o.ItemRef)
                    End Select
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        DisplayForms.ShowForm(GetType(Contact2), "New Client", "", RRModule.Clients)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' When any settings row has Id 257, the ContactEdit dialog opens instead of the
        ' new-candidate form in the Contact2 window.
        Dim rows() As DataRow = dtSettings.Select
        If rows.Count(Function(p) p("Id") = 257) > 0 Then

            Dim ce As New ContactEdit()
            ce.ShowDialog()
            ce.Dispose()
        Else

            DisplayForms.ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        DisplayForms.ShowForm(GetType(Company2), "New Company", "")
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim diary As IDEDiary = DirectCast(DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim mini As MiniSearch = New MiniSearch()
        mini.ShowDialog()
        mini.Dispose()
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Dim qe As QuickEntry = New QuickEntry()
        qe.ShowDialog()
        qe.Dispose()
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the context menu relative to ToolStrip1; the negative Y offset places it above the
        ' strip's top edge.
        ContextMenu7.Show(ToolStrip1, New Point(700, -60))

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' If the factory already holds an SMS object, direct-entry texting is refused.
        If RSObjectModel.Application.Factory.SMSObj IsNot Nothing Then
            MessageBox.Show("Your SMS service does not support direct entry texting")
            Exit Sub
        End If
        ' When the setting restricts texting to managers, users who are not managers are refused;
        ' otherwise anyone may open QuickText.
        If CType(RSObjectModel.Application.Settings, Settings).SMSManagerOnly AndAlso
           Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
            MessageBox.Show("You must be a Manager to send SMS texts.")
            Exit Sub
        End If
        Dim qt As QuickText = New QuickText("")
        qt.ShowDialog()
        qt.Dispose()
    End Sub
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        ShowHelp()
    End Sub

    Private Sub ToolStripDropDownButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton3.Click
        RRdata.DiaryData.UpdateTables(False)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim c2 As New Configure2(True)
        Dim result As DialogResult = c2.ShowDialog()
        c2.Dispose()

        ' Any result other than Cancel closes the main window, since configuration changes need a
        ' restart. result is read before c2 is disposed.
        If result <> DialogResult.Cancel Then
            MessageBox.Show("Recruit Studio will now close. Re-open it to effect Configuration changes")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Set to 0–3 by the four ID search menu items, always after SetIDBox, to record which of the
    ''' four items opened the ID box.
    ''' </summary>
    Private findId As Integer

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        SetIDBox()
        Me.findId = 0
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        SetIDBox()
        Me.findId = 1
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        SetIDBox()
        Me.findId = 2
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        SetIDBox()
        Me.findId = 3
    End Sub

    ''' <summary>
    ''' Shows the toolbar text box, gives it focus and empties it, so each search starts from a
    ''' blank entry.
    ''' </summary>
    Private Sub SetIDBox()
        Me.ToolStripTextBox1.Visible = True
        Me.ToolStripTextBox1.Focus()
        Me.ToolStripTextBox1.Clear()
    End Sub
End Class
