' Applies context-menu choices for a contact's type, location and status to the form's current
' bound record, and fills that record's address from the clipboard, a drag-drop or free text. Each
' menu handler reads the clicked item's text, writes it to BindingSource1.Current, commits with
' EndEdit, and then removes its own Click handler from every item of the shared ContextMenu1, so a
' later selection is not routed to it. A status change passes a permission check against settings
' row 51, may prompt for a reason, and can add dated log items from setting 198 and journal
' entries from setting 52. Each address path ends with EndEdit followed by SetAddress.
Imports System.Configuration
Imports System.Text
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports RestSharp
Imports RSObjectModel
Imports RRMatchChecker
Imports RRMatchFunctions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Mvvm.Native
Imports ErrorLogging
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.Pdf.Native.BouncyCastle.Asn1.Esf
Imports DevExpress.Utils
Imports Microsoft.Office.Interop
Imports DevExpress.XtraRichEdit
Imports RecruitmentTerms
Imports TreeGenerator
Imports vbReport
Imports DevExpress.RichEdit.Export
Imports DevExpress.XtraPrinting.Table
Imports System.Deployment.Internal.CodeSigning
Imports DevExpress.Utils.MVVM.UI.Interactions
Imports TwitterAccess
Imports CVXtractor
Imports Newtonsoft.Json
Imports DevExpress.CodeParser
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Web
Imports Importer.Utils
Imports DevExpress.XtraTreeList.Data
Imports DevExpress.XtraTreeList.Filtering.Objects
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars.Docking2010.Views.BaseRegistrator
Imports System.Windows.Forms.VisualStyles
Imports DevExpress.Data.Filtering
Imports Contact2020

Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    Private Address As ContactAddress

    ''' <summary>
    ''' Sets the contact's Type. The late-bound sender.index is the clicked item's position in
    ''' ContextMenu1.MenuItems, and that item's text becomes both the stored value and the text box
    ''' value.
    ''' </summary>
    Private Sub Users4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If RSObjectModel.Application.Settings.IsEngageEducation Then

                Dim sCTypeText As String = TextBox10.Text
                ' The log line needs a readable "from" part, so a blank current type is written as
                ' "No Type", e.g. "Type changed from No Type to Student".
                If String.IsNullOrEmpty(sCTypeText) Then sCTypeText = "No Type"
                Datasource.CreateLog(0, sContactId, "Type changed from " + sCTypeText + " to " + ContextMenu1.MenuItems(sender.index).Text)
            End If

            BindingSource1.Current("Type") = ContextMenu1.MenuItems(sender.index).Text

            TextBox10.Text = ContextMenu1.MenuItems(sender.index).Text
            BindingSource1.EndEdit()

            ' The handler removes itself from all menu items, so it runs once for each time it is
            ' attached.
            For Each menuItem As System.Windows.Forms.MenuItem In ContextMenu1.MenuItems
                RemoveHandler menuItem.Click, AddressOf Users4_Click
            Next

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try

    End Sub

    Private Sub CreateComplianceInstances()

    End Sub

    ''' <summary>
    ''' Sets Location from the clicked menu item, either replacing the value or, with Ctrl held,
    ''' appending to it.
    ''' </summary>
    Private Sub Users6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If BindingSource1.Current Is Nothing Then Exit Sub

            Dim sSeparator As String = ","

            ' With Ctrl held, a box holding "Leeds" plus a pick of "York" gives "Leeds,York". An
            ' empty box gets no separator, so the result is "York" rather than ",York".
            If (ModifierKeys And Keys.Control) = Keys.Control Then
                If TextBox12.Text = "" Then sSeparator = ""
                TextBox12.Text += sSeparator + ContextMenu1.MenuItems(sender.index).Text

            Else
                TextBox12.Text = ContextMenu1.MenuItems(sender.index).Text

            End If

            BindingSource1.Current("Location") = TextBox12.Text
            BindingSource1.EndEdit()
            ToolTip7.SetToolTip(TextBox12, TextBox12.Text)

            TextBox12.BackColor = SystemColors.Window
            For Each menuItem As System.Windows.Forms.MenuItem In ContextMenu1.MenuItems
                RemoveHandler menuItem.Click, AddressOf Users6_Click
            Next
            ' TextBox13 is cleared and the record committed again before
            ' Datasource.LocationChanged is told about the new location.
            TextBox13.Text = ""
            BindingSource1.EndEdit()
            Datasource.LocationChanged(sContactId)

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Changes ContactStatus. The old status is read before the overwrite because it is needed for
    ''' the permission check and for the journal comparison against setting 52 further down.
    ''' </summary>
    Private Sub Users5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If BindingSource1.Current Is Nothing Then Exit Sub

            Dim sNewStatus As String = ContextMenu1.MenuItems(sender.index).Text
            Dim sOldStatus As String = BindingSource1.Current("ContactStatus").ToString
            'Check if have right permission to do this set settings id 51
            If Not StatusChangeCheck(sOldStatus, sNewStatus.ToString.ToLower) Then
                MessageBox.Show("You do not have permission to set this Status")
                Exit Sub
            End If

            Dim sStatusText As String = TextBox14.Text
            If String.IsNullOrEmpty(sStatusText) Then sStatusText = "No Status"
            ' For "do not use" and any status starting with "blacklist", a reason is asked for in
            ' place of the from/to log. A blank or cancelled prompt writes no log entry, but the
            ' status is still changed.
            If String.Equals(sNewStatus.ToLower, "do not use") Then
                Dim vsDNUReason As String = InputBox("Please enter reason for not using this contact", "Do Not Use")
                If Not String.IsNullOrEmpty(vsDNUReason) Then Datasource.CreateLog(0, sContactId, "Status changed to DO NOT USE", vsDNUReason)
            ElseIf sNewStatus.ToLower.StartsWith("blacklist") Then
                Dim asBlReason As String = InputBox("Please enter reason for blacklisting this contact", "Blacklist")
                If Not String.IsNullOrEmpty(asBlReason) Then Datasource.CreateLog(0, sContactId, "Status changed to Blacklisted", asBlReason)
            Else
                Datasource.CreateLog(0, sContactId, "Status changed from " & sStatusText & " to " & sNewStatus)
            End If

            BindingSource1.Current("ContactStatus") = sNewStatus
            TextBox14.Text = sNewStatus
            BindingSource1.EndEdit()
            SetBackGround()
            TextBox14.BackColor = SystemColors.Window

            ' Column 1 of dvContacts is compared with fixed codes here and below. When the new
            ' status is active and that column is 2, the candidate row's Placed flag is cleared.
            If TextBox14.Text.Trim.ToLower = "active" And dvContacts(1) = 2 Then
                Dim dr As DataRow = ds.Tables("Candidates").Rows.Find(sContactId)
                ' With no candidate row found there is no Placed flag to clear, and the steps
                ' below still run, detaching this handler from the shared menu among them.
                If dr IsNot Nothing Then dr("Placed") = False
            End If

            ' Either "left company" or "left business" clears CheckBox4, but only when column 1 of
            ' dvContacts is 1.
            If TextBox14.Text.Trim.ToLower.StartsWith("left company") And CInt(dvContacts(1)) = 1 Then CheckBox4.Checked = False
            If TextBox14.Text.Trim.ToLower.StartsWith("left business") And CInt(dvContacts(1)) = 1 Then CheckBox4.Checked = False

            ' DateStatusChanged is set only if the contacts table has that column, so schemas
            ' without it are left alone.
            If Datasource.ContactsTable.Columns.Contains("DateStatusChanged") Then dvContacts("DateStatusChanged") = Today

            ' For each setting 198 row whose StrValue1 matches the new status, a LogItems row is
            ' inserted, dated today plus IntValue1 days at 10:00, with StrValue2 as its subject.
            ' For example, an IntValue1 of 7 gives a date seven days ahead. Errors here are shown,
            ' but the rest of the status change continues.
            If RSObjectModel.Application.Settings.IsSupplyRoom Then
                Dim results() As DataRow = RSObjectModel.Application.Settings.SettingsTable.Select("Id = 198")
                If results.Length > 0 Then

                    ' Check if status is in the setting ID198 then create journal with corresponding date/note
                    Try
                        Dim dr As DataRow
                        For Each dr In results
                            If String.Equals(sNewStatus.ToLower, (dr("StrValue1").ToString.ToLower)) Then
                                Dim dateActionDate As DateTime
                                dateActionDate = Today
                                dateActionDate = dateActionDate.AddDays(CInt(dr("IntValue1")))
                                Dim sFormattedDateActionDate As String = dateActionDate.ToString("yyyy-MM-ddT10:00:00")
                                ' Single quotes in the contact id and subject are doubled so they
                                ' fit inside the SQL string literals.
                                Dim strSql As String = String.Format("Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, Highlight) 
                                Values('{0}','{1}','{2}',N'{3}',0,'Admin',1,'false',1)", RSObjectModel.Application.Factory.GetStringKey, Replace(sContactId, "'", "''"), sFormattedDateActionDate, Replace(dr("StrValue2").ToString, "'", "''"))
                                Cursor.Current = Cursors.WaitCursor
                                RRdata.DataSave.SQLNonQuery(strSql)

                            End If
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    Finally
                        ' The wait cursor is set inside the loop, and Finally restores the default
                        ' cursor whether or not an insert fails.
                        Cursor.Current = Cursors.Default
                    End Try
                End If
            End If


            ' Setting 52 rows name statuses that need a journal. A row applies only when its
            ' StrValue1 equals the status now stored and differs from the old status, so
            ' re-selecting the same status adds no journal entry.
            Dim aForceActions() As DataRow = RSObjectModel.Application.Settings.SettingsTable.Select("Id = 52")

            If aForceActions.Length > 0 Then
                For Each dr As DataRow In aForceActions
                    If BindingSource1.Current("ContactStatus").ToString.ToLower = dr("StrValue1").ToString.ToLower Then
                        If dr("StrValue1").ToString.ToLower <> sOldStatus.ToLower Then
                            Datasource.StatusChanged(dr("StrValue1").ToString)
                            Dim drJournal As DataRow = Datasource.AddJournalEntry(RRdata.JournalEvent.StatusSet, 0)
                            ' The display name is cut to 50 characters before it is stored in the
                            ' journal's Name.
                            drJournal("Name") = StringLimit(BindingSource1.Current("DisplayName").ToString, 50)
                            drJournal("Text") = dr("StrValue1").ToString
                            drJournal("EntityId") = sContactId
                            drJournal.EndEdit()
                        End If
                    End If
                Next
            End If

            For Each menuItem As System.Windows.Forms.MenuItem In ContextMenu1.MenuItems
                RemoveHandler menuItem.Click, AddressOf Users5_Click
            Next

            ' For candidates, a null Placed is set to False. A true Placed prompts the user to
            ' cancel it. The early exits in this block return before DisableOnStatus is called.
            If BindingSource1.Current("Descriptor") = RRModule.Candidates Then
                Dim dr As DataRow = ds.Tables("Candidates").Rows.Find(sContactId)
                If dr Is Nothing Then Exit Sub
                If dr.IsNull("Placed") Then
                    dr("Placed") = False
                    dr.EndEdit()
                    Exit Sub
                Else
                    If CBool(dr("Placed")) Then
                        If MessageBox.Show("Do you want to cancel the Placed setting for this candidate ?", "Check Placed", MessageBoxButtons.YesNo) = DialogResult.Yes Then dr("Placed") = False : dr.EndEdit()
                    End If
                End If
            End If

            DisableOnStatus()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns "" for null or empty input, the input unchanged when it fits, and otherwise its
    ''' first length characters. For example, "Alexandra" with a length of 4 gives "Alex".
    ''' </summary>
    Private Function StringLimit(ByVal Str As String, ByVal length As Integer) As String


        If String.IsNullOrEmpty(Str) Then
            StringLimit = ""
        ElseIf Str.Length <= length Then
            StringLimit = Str
        Else
            StringLimit = Str.Substring(0, length)
        End If

    End Function
    ''' <summary>
    ''' Checks the permission only when dtUsers has a UserStatus column; without that column every
    ''' change is allowed. Administrators and DB admins always pass. If any setting 51 rows have
    ''' IntValue1 = 0, the new status must match one of their StrValue1 values, ignoring case. With
    ''' no such rows the change is allowed.
    ''' </summary>
    Private Function StatusChangeCheck(currentStatus As String, newStatus As String) As Boolean
        Try
            If RRdata.dtUsers.Columns.Contains("UserStatus") Then
                If RSObjectModel.Application.Settings.IsAdministrator Then Return True
                If RSObjectModel.Application.Settings.IsDBAdmin Then Return True
                Dim drResults() As DataRow = RSObjectModel.Application.Settings.SettingsTable.Select("Id = 51 AND IntValue1 = 0")
                If drResults.Length > 0 Then
                    For Each dr In drResults
                        If newStatus.ToLower = CStr(dr("StrValue1")).ToLower Then Return True
                    Next
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
        End Try

        ' Reached only when an exception was swallowed above, so any failure inside the check
        ' counts as a denial.
        Return False
    End Function

    ''' <summary>
    ''' Builds a clipboard address block with one non-empty field on each line. JobTitle and Company
    ''' are included only when column 1 of the current record is 1.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        Dim sb As New StringBuilder
        Dim Colnames() As String = {"DisplayName", "JobTitle", "Company", "Address1", "Address2", "Address3", "City", "County", "Postcode"}

        Try
            ' The guard tests dvContacts, while the values themselves are read from
            ' BindingSource1.Current.
            If dvContacts Is Nothing Then Exit Sub

            For Each strColName In Colnames
                If strColName = "JobTitle" OrElse strColName = "Company" Then
                    If BindingSource1.Current(1) = 1 Then
                        If Not BindingSource1.Current(strColName).ToString = "" Then
                            sb.Append(BindingSource1.Current(strColName).ToString)
                            sb.Append(ControlChars.NewLine)
                        End If
                    End If
                Else
                    If Not BindingSource1.Current(strColName).ToString = "" Then
                        sb.Append(BindingSource1.Current(strColName).ToString)
                        sb.Append(ControlChars.NewLine)
                    End If
                End If
            Next
            Clipboard.SetDataObject(sb.ToString)
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Pastes clipboard text lines, in order, into Address1, Address2, Address3, City and PostCode.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim iData As IDataObject = Clipboard.GetDataObject
        Dim strResult() As String
        Dim Colnames() As String = {"Address1", "Address2", "Address3", "City", "PostCode"}

        Try
            ListBox1.Items.Clear()

            If iData.GetDataPresent(DataFormats.Text) Then
                ' Trailing CR/LF is trimmed first so a final newline does not produce an extra
                ' empty line. Mixed line endings are accepted. A sixth line would index past
                ' Colnames, and the catch then reports an incorrect address format.
                strResult = CStr(iData.GetData(DataFormats.Text)).TrimEnd(ChrW(13), ChrW(10)).Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                If strResult.Length = 0 Then Exit Sub
                For i = 0 To strResult.Length - 1
                    BindingSource1.Current(Colnames(i)) = strResult(i)
                Next
            End If

            BindingSource1.EndEdit()
            SetAddress()

        Catch ex As Exception
            MessageBox.Show("Address format is incorrect/DalroNor " & ex.ToString)
        End Try

    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter

        ' Every drop effect is accepted, so the payload is only checked in DragDrop.
        e.Effect = DragDropEffects.All

    End Sub

    ''' <summary>
    ''' A comma-separated payload of the form "code,id" picks the source. "0" is a contact, "11" is
    ''' an address, and "7" is a group, which is handed to GetAddress. A drop with no
    ''' comma-separated data is treated as plain address text.
    ''' </summary>
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop

        Try
            Dim obj As DataObject = e.Data
            Dim drContact As DataRow = Nothing

            ' a click on the box starts a drag that Mono drops back at once without its data
            If BindingSource1.Current Is Nothing OrElse obj Is Nothing Then Exit Sub

            If obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim sCSV() As String = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                Try
                    Select Case sCSV(0)
                        Case "0" 'contact
                            drContact = Datasource.ContactsTable.Rows.Find(sCSV(1))
                            If drContact Is Nothing Then
                                ' When the id is not in the loaded ContactsTable, the contact is
                                ' fetched through Datasource.FindContact. Exit Try then leaves the
                                ' Select, and the fetched row's address is copied below as usual.
                                drContact = Datasource.FindContact(sCSV(1)) ' Just in case have old/outdated/backdated data in ContactsTable
                                Exit Try
                            End If
                        Case "11" 'Address
                            drContact = Datasource.FindAddress(sCSV(1))
                        Case "7" 'Group
                            ' Substring(2) drops the two-character "7," prefix, so GetAddress
                            ' receives only the rest of the payload.
                            GetAddress(obj.GetData(DataFormats.CommaSeparatedValue, False).ToString.Substring(2))
                            Exit Sub
                    End Select

                Catch ex As Net.Sockets.SocketException
                    MessageBox.Show("Data Service not available")
                    Exit Sub
                End Try
                If drContact Is Nothing Then Exit Sub

                ' All seven address fields, Country included, are copied from the found row, so
                ' fields that are empty there overwrite current values.
                BindingSource1.Current("Address1") = drContact("Address1").ToString
                BindingSource1.Current("Address2") = drContact("Address2").ToString
                BindingSource1.Current("Address3") = drContact("Address3").ToString
                BindingSource1.Current("City") = drContact("City").ToString
                BindingSource1.Current("County") = drContact("County").ToString
                BindingSource1.Current("PostCode") = drContact("PostCode").ToString
                BindingSource1.Current("Country") = drContact("Country").ToString
                BindingSource1.EndEdit()
                SetAddress()
            Else
                GetAddress(obj.GetData(DataFormats.Text, False))
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Splits free address text on commas after turning line feeds into commas and removing
    ''' carriage returns. The parts fill Address1, Address2, Address3, City, PostCode and County in
    ''' turn.
    ''' </summary>
    Public Sub GetAddress(ByVal addr As String)

        Dim AddrFields() As String = {"Address1", "Address2", "Address3", "City", "PostCode", "County"}
        Dim LatLonInfo As Hashtable
        Dim AddrPostcode As String = Nothing
        Dim sb = New StringBuilder ' remove special characters
        sb.Append(addr)

        Try
            'Sanitize address string being passed
            sb.Replace(vbLf, ",")
            sb.Replace(vbCr, "")

            Dim arr() As String = sb.ToString.Split(","c)
            Dim n As Integer = 0
            For Each s As String In arr
                BindingSource1.Current(AddrFields(n)) = s.Trim
                n += 1
                ' The loop exits once six parts are written, so any further parts are ignored and
                ' the sixth part is never geocoded.
                If n > 5 Then Exit For '' Not valid address flow
                ' From the second part onward, each part is tried as a UK postcode. If a geocode
                ' is found, that part's grid coordinates are stored, the field it was written to
                ' is cleared, and it is kept as the postcode. When several parts match, the last
                ' one wins.
                If n > 1 And RSObjectModel.Application.Settings.CheckUKPostcode Then
                    LatLonInfo = RSObjectModel.Application.DataService.WDSSearch.GetGeoCodes(s.Trim)
                    If LatLonInfo.Count > 0 Then
                        AddrPostcode = s.Trim
                        BindingSource1.Current("GridEast") = LatLonInfo("XCoord")
                        BindingSource1.Current("GridNorth") = LatLonInfo("YCoord")
                        BindingSource1.Current(AddrFields(n - 1)) = ""
                    End If
                End If
            Next

            ' The matched part is normalised by ParsePostcode into Postcode. For example, "1 High
            ' St, Leeds, <postcode>" leaves Address3 empty and puts the parsed postcode in
            ' Postcode.
            If Not String.IsNullOrEmpty(AddrPostcode) Then
                BindingSource1.Current("Postcode") = ParsePostcode(AddrPostcode)
            End If
            BindingSource1.EndEdit()
            SetAddress()

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try

    End Sub

End Class
