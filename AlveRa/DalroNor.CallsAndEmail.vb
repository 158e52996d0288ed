' Handles the contact form's link-label clicks that build pop-up menus for email addresses, the
' alternative contact, sector segments, types and statuses, and that open dialogs for terms,
' sectors, clearances and the CV date. Most handlers first move focus and call
' BindingSource1.EndEdit so the current row holds pending edits, then clear the shared
' ContextMenu1, refill it with items wired to click handlers, and show it beside a control. Every
' email menu item routes to Email_Select, which picks a send path from the settings and then
' detaches itself from each menu item. The sector handlers read and add rows in the
' SectorInstances table of ds, keyed by sContactId. SectorSelectedCheck and FindNode make sure a
' sector node is selected in TreeView1 before segments are listed.
#Region " Imports "

Imports RSFunctions2.Components
Imports RSFunctions2.Utils
Imports System.Web
Imports System.Net.Mail

Imports System.Data.SqlClient

#End Region

Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

#Region " Private Data"

''' <summary>
''' Holds the OutlookDirect most recently created by Email_Select, so it stays referenced after its
''' email is shown; each such send replaces it.
''' </summary>
Dim direct As OutlookDirect

#End Region

#Region " Miscellaneous "

''' <summary>
''' Returns number unchanged unless some Services row has ServiceType 23, in which case a number
''' shorter than 12 characters gives Nothing; e.g. "12345678901" (11 chars) gives Nothing and
''' "123456789012" (12) is returned.
''' </summary>
Private Function MobileTelCheck(ByVal number As String) As String
    Dim rows() As DataRow = RRdata.dtServices.Select()

    ' The query is deferred, so the Count below runs it by scanning every row.
    Dim cResults As IEnumerable(Of DataRow) = From p As DataRow In rows
                                              Where p.Item("ServiceType") = 23

    If cResults.Count > 0 Then
        If number.Length < 12 Then
            Return Nothing
        Else
            Return number
        End If
    Else
        Return number
    End If
End Function

Private Sub DialNumber(sender As Object, e As EventArgs)
    ' Reads MobileTel from the current bound row; a DBNull value becomes an empty string through
    ' ToString.
    MakeThatCall(BindingSource1.Current("MobileTel").ToString)

End Sub

Private Sub DonkyMessage(sender As Object, e As EventArgs)

End Sub

Private Sub SendText(sender As Object, e As EventArgs)
    SendSMS()
End Sub

''' <summary>
''' Builds the email menu from the current contact's addresses plus, for candidates, the validation
''' toggles.
''' </summary>
Private Sub LinkLabel10_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked

    Try


        If BindingSource1.Current Is Nothing Then Return

        ' Moving focus commits the edit in the active control, and EndEdit pushes it into the row,
        ' so the addresses read below are current.
        Panel1.Focus()
        BindingSource1.EndEdit()
        ' ContextMenu1 is shared by all the handlers here, so clearing it keeps items from an
        ' earlier menu from showing.
        ContextMenu1.MenuItems.Clear()

        ' The embargo prompt appears only when the column exists, drContact's Embargoed is not
        ' null and the current row's flag is True; answering No ends without showing a menu.
        If Datasource.ContactsTable.Columns.Contains("Embargoed") Then
            If Not drContact.IsNull("Embargoed") Then
                If CBool(BindingSource1.Current("Embargoed")) Then
                    If MessageBox.Show("This contact is subject to embargo - are you sure you want to email?", "Embargo Check", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
                End If
            End If
        End If

        ' An address starting with "?" or "!" adds a warning item with no handler, so clicking it
        ' does nothing; the address itself is still added below.
        If BindingSource1.Current("Email").ToString.StartsWith("?") Or BindingSource1.Current("Email").ToString.StartsWith("!") Then
            ContextMenu1.MenuItems.Add("E-Mail address not valid ?")
        End If


        If Not String.IsNullOrEmpty(BindingSource1.Current("Email").ToString) Then
            ' The item text is the address itself, which Email_Select reads back from sender.text.
            ContextMenu1.MenuItems.Add(BindingSource1.Current("Email"), AddressOf Email_Select)
        End If

        If Not String.IsNullOrEmpty(BindingSource1.Current("Email2").ToString) Then
            ContextMenu1.MenuItems.Add(BindingSource1.Current("Email2"), AddressOf Email_Select)
        End If

        If Datasource.ContactsTable.Columns.Contains("Email3") Then
            If Not String.IsNullOrEmpty(BindingSource1.Current("Email3").ToString) Then
                ContextMenu1.MenuItems.Add(BindingSource1.Current("Email3"), AddressOf Email_Select)
            End If
        End If

        ' The validation items appear only on a full form with a candidate row under the
        ' core-company setting; Email_Select tells them apart from addresses by their lowercase
        ' text. And evaluates every operand.
        If Not isPartForm And Not drCandidate Is Nothing And CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
            ContextMenu1.MenuItems.Add("------------------------------")
            ContextMenu1.MenuItems.Add("Cancel Validation", AddressOf Email_Select)
            ContextMenu1.MenuItems.Add("Enable Validation", AddressOf Email_Select)
        End If

        ' When no item was added the menu is not shown at all.
        Dim cMI = ContextMenu1.MenuItems.Count
        If cMI = 0 Then Exit Sub
        ContextMenu1.Show(TextBox7, New Point(5, 15))

    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    End Try
End Sub

''' <summary>
''' Reads the API key from the first Services row with ServiceType 39; a missing row or an empty
''' ConnectionString shows a message and returns "", so callers must treat "" as having no key.
''' </summary>
Public Function GetCredentials() As String

    ' get SendGrid credentials
    Dim rows() As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=39")
    If rows.Length = 0 Then
        MessageBox.Show("There is no Services record for the SendGrid Add In")
        Return ""
    End If
    If String.IsNullOrEmpty(rows(0).Item("ConnectionString").ToString) Then
        MessageBox.Show("The Services record must have a SendGrid API key")
        Return ""
    End If

    Return rows(0).Item("ConnectionString").ToString

End Function

''' <summary>
''' Dispatches on the clicked item's lowercase text: the two validation toggles, and otherwise the
''' text is taken to be an email address.
''' </summary>
Private Sub Email_Select(ByVal sender As Object, ByVal e As EventArgs)

    Select Case sender.text.ToString.ToLower
        Case "cancel validation"
            ' Sets RejectedKQ on the candidate row, commits it, then re-runs the TextBox7
            ' validation handler so the form reflects the change.
            drCandidate.Item("RejectedKQ") = True
            drCandidate.EndEdit()
            TextBox7_Validated(Me, Nothing)
        Case "enable validation"
            drCandidate.Item("RejectedKQ") = False
            drCandidate.EndEdit()
            TextBox7_Validated(Me, Nothing)
        Case Else
            ' Picks one of three send paths: the SMTPGDPR dialog when the single-email setting is
            ' on; otherwise, with useOutlookDirect, a JSON export or an OutlookDirect window;
            ' otherwise the Emailer2 form.
            If CType(RSObjectModel.Application.Settings, Settings).SendGridForSingleEmail Then
                Dim email As New SMTPGDPR(sender.text.ToString, BindingSource1.Current("DisplayName").ToString, Datasource)
                email.ShowDialog()
                email.Dispose()
            Else
                If useOutlookDirect Then
                    If CType(RSObjectModel.Application.Settings, Settings).ExportEmailsForOutlook Then
                        ' The current user's row supplies the sending account; if RRdata.userId is
                        ' not found, user is Nothing and reading its Email below throws.
                        Dim user As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)

                        Dim rows() As DataRow = RRdata.dtSettings.Select
                        ' When any settings row has ShowTeamSearch True, the add-in must be
                        ' present, and a missing one ends the handler, which also skips detaching
                        ' the menu handlers below.
                        Dim r = From p As DataRow In rows
                                Where p.Item("ShowTeamSearch") = True
                                Select p

                        If r.Count > 0 Then
                            If Not New CheckAddIn().IsAddInPresent Then Exit Sub
                        End If
                        ' get the json file ready
                        Dim export As New EMailExporter
                        ' The export goes out as a preview with an empty content path, addressed
                        ' to drContact's names and the clicked address.
                        export.ContentFilePath = ""
                        export.Preview = True
                        export.SendAs = "Ind"
                        export.Account = user.Item("Email").ToString
                        export.UserContentOnSend = True
                        export.AddRecipient(sContactId, drContact.Item("FirstName").ToString, drContact.Item("LastName").ToString, sender.text, drContact.Item("Descriptor"))
                        export.CreateJsonFile()
                    Else
                        direct = New OutlookDirect(Me, sContactId, sender.text, Datasource)
                        direct.RecipientName = drContact.Item("DisplayName").ToString
                        direct.ShowEmail()
                    End If
                Else
                    ' ShowForm's result is cast to Emailer2, then given the calling doc and the
                    ' recipient.
                    Dim cm As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
                    cm.SetCallingDoc(doc)
                    cm.Recipient(sContactId, sender.text)
                End If
            End If
    End Select

    ' Detaches Email_Select from every current item after any choice, so items kept by the menu no
    ' longer call back here.
    For Each mi As MenuItem In ContextMenu1.MenuItems
        RemoveHandler mi.Click, AddressOf Email_Select
    Next

End Sub

''' <summary>
''' Works in two modes chosen by the label's text: CV-date entry, or the alternative-contact menu.
''' </summary>
Private Sub LinkLabel11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked

    ' In CV mode, the first attachment of type 4 supplies a starting date for TextBox15 and the
    ' row, then a date picked in the dialog overrides it; both outcomes end the handler.
    If LinkLabel11.Text.StartsWith("CV") Then
        If Datasource.ContactsTable.Columns.Contains("DateCVAdded") Then
            Dim rows() As DataRow = ds.Tables("Attachments").Select("AttachmentType=4")
            If rows.Length > 0 Then
                If Not rows(0).IsNull("DateAttached") Then
                    TextBox15.Text = CDate(rows(0).Item("DateAttached")).ToString("dd MMM yyyy")
                    ' The attached date's midnight is compared with now minus 365 days including
                    ' the time, so a CV attached exactly 365 days ago shows red; e.g. at 10:00
                    ' today, midnight of that day is before 10:00 of that day.
                    If CDate(rows(0).Item("DateAttached")).Date < DateTime.Now.AddDays(-365) Then
                        TextBox15.ForeColor = Color.Red
                    Else
                        TextBox15.ForeColor = Color.Black
                    End If

                    BindingSource1.Current("DateCVAdded") = CDate(rows(0).Item("DateAttached"))

                End If
            End If
            Dim selector As New DateSelector
            If selector.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                BindingSource1.Current("DateCVAdded") = selector.DaySelected
                BindingSource1.EndEdit()
            End If
            selector.Dispose()
        End If
        Exit Sub
    End If

    Try

        If BindingSource1.Current Is Nothing Then Return

        Panel1.Focus()
        BindingSource1.EndEdit()

        ' An empty or DBNull AltContactId means there is no alternative contact, so no menu is
        ' shown.
        If BindingSource1.Current("AltContactId").ToString = "" Then
            Exit Sub
        End If

        Dim drAltContact As DataRow = Datasource.FindContact(BindingSource1.Current("AltContactId"))

        RemoveHandlers()
        ContextMenu1.MenuItems.Clear()

        ' Name and phone numbers are plain items with no handler; only the EMail and Remove items
        ' act.
        ContextMenu1.MenuItems.Add(drAltContact("DisplayName"))
        ContextMenu1.MenuItems.Add("DirectTel:  " & drAltContact("DirectTel").ToString)
        ContextMenu1.MenuItems.Add("WorkTel: " & drAltContact("WorkTel").ToString)
        ContextMenu1.MenuItems.Add("MobileTel: " & drAltContact("MobileTel").ToString)
        ContextMenu1.MenuItems.Add("EMail: " & drAltContact("Email").ToString, AddressOf Email_Click)

        ContextMenu1.MenuItems.Add("-----------------------")
        ContextMenu1.MenuItems.Add("Remove Alternative Contact", AddressOf RemoveAltContact)

        ContextMenu1.Show(TextBox15, New Point(10, 30))

    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    End Try
End Sub

''' <summary>
''' Opens the client-terms dialog and, unless it is cancelled, marks terms agreed and logs a journal
''' entry.
''' </summary>
Private Sub LinkLabel12_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked

    Panel1.Focus()

    If Not bAlreadySetup Then Exit Sub
    If BindingSource1.Current Is Nothing Then Exit Sub

    BindingSource1.EndEdit()

    Dim d As ClientTerms = Nothing

    Try
        d = RSObjectModel.Application.Factory.GetClientTerms(sContactId)
        ' Cancelling leaves AgreedTerms unchanged; Exit Sub inside the Try still runs the Finally
        ' that disposes d.
        If d.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        CheckBox2.Checked = True
        BindingSource1.Current("AgreedTerms") = True
        ' log it
        Dim row As DataRow = Datasource.AddJournalEntry(RRdata.JournalEvent.TermsAgreed, 1)
        row("Text") = "Terms Agreed"
        row("EntityId") = sContactId
        ' The name is taken from the binding source row at position index, not from Current.
        row("Name") = BindingSource1(index)("DisplayName")
        row.EndEdit()
    Catch ex As Exception
        MessageBox.Show(ex.ToString)
        Exit Sub
    Finally
        If Not d Is Nothing Then d.Dispose()
    End Try

End Sub

''' <summary>
''' Adds the sector chosen in SelectSector to this contact unless it is already attached.
''' </summary>
Private Sub LinkLabel13_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel13.LinkClicked

    Dim dvSectorInstances As DataView = Nothing
    Dim sSector As SelectSector = Nothing

    Try

        TreeView1.Focus()
        BindingSource1.EndEdit()

        sSector = New SelectSector(CType(RSObjectModel.Application.Settings, Settings).ShowTeamSectors)
        If sSector.ShowDialog() = DialogResult.OK Then

            Dim dtSectorInstances As DataTable = ds.Tables("SectorInstances")
            dvSectorInstances = New DataView(dtSectorInstances)
            ' Only this contact's instances are checked; deleted rows are ignored, so a removed
            ' sector can be added again, while a live duplicate ends without change.
            dvSectorInstances.RowFilter = String.Format("ObjectId = '{0}'", sContactId)
            For Each drv As DataRowView In dvSectorInstances
                If Not drv.Row.RowState = DataRowState.Deleted Then
                    If drv.Item("SectorId").ToString.Equals(sSector.SelectedSectorId) Then Exit Sub
                End If
            Next

            ' add the sector
            Dim row As DataRow = dtSectorInstances.NewRow
            ' Columns are written by position, so this relies on the table's order: new key,
            ' contact id, sector id.
            row(0) = RSObjectModel.Application.Factory.GetStringKey
            row(1) = sContactId
            row(2) = sSector.SelectedSectorId
            dtSectorInstances.Rows.Add(row)

            ' The contact's Sector text is replaced only when it is empty or the dialog marked the
            ' choice as the prime sector.
            If (String.IsNullOrEmpty(BindingSource1.Current("Sector").ToString) Or sSector.PrimeSector) Then
                BindingSource1.Current("Sector") = sSector.SelectedSector
            End If

            BindingSource1.EndEdit()

            ' Passes the contact's final Sector text, whether or not it was just replaced.
            Datasource.SectorChanged(sContactId, BindingSource1.Current("Sector").ToString)

        End If

    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    Finally
        ' The Finally disposes the dialog and view even when the duplicate check exits early.
        If Not sSector Is Nothing Then sSector.Dispose()
        If Not dvSectorInstances Is Nothing Then dvSectorInstances.Dispose()

    End Try

End Sub

''' <summary>
''' Lists the segments of the selected sector node as menu items whose Tag carries the segment id
''' for Segments_Click.
''' </summary>
Private Sub LinkLabel14_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel14.LinkClicked

    Try

        If dvContacts Is Nothing Then Exit Sub

        Panel1.Focus()
        BindingSource1.EndEdit()
        RemoveHandlers()
        ContextMenu1.MenuItems.Clear()

        ' SectorSelectedCheck may change TreeView1's selection before the node is read below.
        If Not SectorSelectedCheck() Then Exit Sub
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(TreeView1.SelectedNode.Tag.ToString) Then Exit Sub
        Dim sSector As String

        ' With a SectorInstances custom table the selected node must be named SectorInstances;
        ' otherwise the row's Sector must resolve through GetSectorId, and Exit Try skips straight
        ' to showing the menu.
        If CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Contains("SectorInstances") Then
            If Not TreeView1.SelectedNode.Name.ToString.Equals("SectorInstances") Then Exit Sub
            sSector = TreeView1.SelectedNode.Tag
        Else
            If BindingSource1.Current("Sector").ToString = "" Then Exit Try
            If RRdata.menuSource.GetSectorId(BindingSource1.Current("Sector").ToString) Is Nothing Then Exit Try
        End If

        ' Segments are looked up by the selected node's text; column 1 gives the item text and
        ' column 0 the Tag.
        Dim dvSegments As DataView = RRdata.menuSource.Segments(TreeView1.SelectedNode.Text.ToString)

        If ContextMenu1.MenuItems.Count > 0 And dvSegments.Count > 0 Then ContextMenu1.MenuItems.Add("-------------------")
        Dim drv As DataRowView
        For Each drv In dvSegments
            ContextMenu1.MenuItems.Add(drv.Item(1).ToString, AddressOf Segments_Click)
            ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = drv.Item(0)
        Next
        dvSegments.Dispose()

    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    End Try

    ' Show is outside the Try, so it runs after Exit Try and after a caught exception, but not
    ' after Exit Sub.
    ContextMenu1.Show(TreeView1, New Point(10, 10))

End Sub

''' <summary>
''' With no selection: no SectorInstances rows gives False, one row auto-selects the matching node,
''' and more than one asks the user to choose. A selected node of another name is cleared and the
''' check is re-run through the no-selection branch.
''' </summary>
Private Function SectorSelectedCheck() As Boolean

    Dim dt As DataTable = ds.Tables("SectorInstances")
    Select Case TreeView1.SelectedNode Is Nothing
        Case True
            Select Case dt.Rows.Count
                Case 0
                    Return False
                Case 1

                    ' The search starts at TopNode, the first visible node, so only nodes under it
                    ' are searched.
                    Dim node As TreeNode = FindNode("SectorInstances", TreeView1.TopNode)
                    If node Is Nothing Then
                        MsgBox("Not found")
                    End If
                    If node Is Nothing Then Return False
                    TreeView1.SelectedNode = node
                    Return True
                Case Is > 1
                    MessageBox.Show("Please select a sector")
                    Return False
            End Select

        Case False
            Select Case TreeView1.SelectedNode.Name.Equals("SectorInstances")
                Case True
                    Return True
                Case False
                    TreeView1.SelectedNode = Nothing
                    Return SectorSelectedCheck()
            End Select
    End Select


End Function

''' <summary>
''' Returns the first node in pre-order whose Name equals name, or Nothing; node itself must not be
''' Nothing.
''' </summary>
Private Function FindNode(name As String, ByRef node As TreeNode) As TreeNode

    ' Searches depth first. A deeper match returns the matching node itself.
    If node.Name = name Then Return node
    For Each n As TreeNode In node.Nodes
        Dim found As TreeNode = FindNode(name, n)
        If Not found Is Nothing Then Return found
    Next

    Return Nothing

End Function

Private Sub LinkLabel15_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel15.LinkClicked

    ' Without a Certifications table there are no clearances to open.
    If Not ds.Tables.Contains("Certifications") Then Exit Sub

    Try
        ' Sep-2022 Make sure that it is an Administrator checking clearances from an Online candidate
        If BindingSource1.Current("ContactStatus").ToString.ToLower = "online" Then
            ' Online candidates are restricted to administrators only when a Services row with
            ' ServiceType 0 and SiteCode 581 exists.
            Dim sclearances = RRdata.dtServices.Select("ServiceType=0 AND SiteCode=581")
            If sclearances.Length > 0 Then
                If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
                    RSObjectModel.Application.ShowStatus(Me, "You must be an Administrator to open Clearances for an Online candidate")
                    Exit Sub
                End If
            End If
        End If

        Dim certifications As New Certifications1(sContactId)
        certifications.ShowDialog()
        certifications.Dispose()

        ' The tree panel is rebuilt for the contact after the dialog closes, showing any changes
        ' made in it.
        ShowTreePanel(sContactId)

    Catch ex As Exception
        MessageBox.Show(ex.ToString)
    End Try
End Sub

Private Sub LinkLabel16_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel16.LinkClicked
    Try
        TextBox10.Focus()
        BindingSource1.EndEdit()
        RemoveHandlers()
        ContextMenu1.MenuItems.Clear()

        ' Type values with TypeIdentifier 1 are listed in ascending order, with each item's text
        ' taken from column index 2.
        Dim dvTypes As New DataView(CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Types"))
        dvTypes.RowFilter = "TypeIdentifier = 1"
        dvTypes.Sort = "TypeValue ASC"

        Dim drv As DataRowView
        For Each drv In dvTypes
            ContextMenu1.MenuItems.Add(drv(2).ToString, AddressOf Users4_Click)
        Next

        ContextMenu1.Show(TextBox10, New Point(10, 10))
        dvTypes.Dispose()

    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    End Try

End Sub

Private Sub LinkLabel17_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel17.LinkClicked
    Try
        TextBox14.Focus()
        BindingSource1.EndEdit()
        RemoveHandlers()
        ContextMenu1.MenuItems.Clear()

        Dim dvCandidateStatus As DataView

        ' A value of 1 in column index 1 of the current row selects the client status list; any
        ' other value selects the candidate list.
        If BindingSource1.Current(1) = 1 Then
            dvCandidateStatus = RRdata.menuSource.ClientStatus
        Else
            dvCandidateStatus = RRdata.menuSource.CandidateStatus
        End If

        ' The sort is set on the view held by menuSource, so it persists for its other users.
        dvCandidateStatus.Sort = "StatusValue ASC"
        Dim drv As DataRowView
        For Each drv In dvCandidateStatus
            ContextMenu1.MenuItems.Add(drv("StatusValue").ToString, AddressOf Users5_Click)
        Next

        ContextMenu1.Show(TextBox14, New Point(10, 10))
    Catch ex As Exception
        MessageBox.Show("DalroNor " & ex.ToString)
    End Try
End Sub

#End Region

End Class
