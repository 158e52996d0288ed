' Handles the contact form's field-level events: deleting tree entries, committing text edits,
' read-only mode, highlighting required fields, checking the e-mail address, and link labels that
' open related dialogs or send texts. Nearly every handler works on the row current in
' BindingSource1 and finds related data by sContactId, using the DataSet ds and the drCandidate
' row. Handlers that open another form call EndEdit first, so pending edits reach the row before
' the dialog reads it. Several handlers do nothing until bAlreadySetup is set. Mobile numbers are
' passed through MobileTelConditioning before a text is sent.
Imports RSObjectModel

Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to them; OnReadOnly re-enables LinkLabel3, 5
    ''' and 6, and OnMandatoryField highlights LinkLabel13 for a required sector.
    ''' </summary>
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Deletes whatever the selected tree node stands for. Untagged nodes map to a column that is
    ''' cleared. Tagged nodes carry a key into the table named by the node's Name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If TreeView1.SelectedNode Is Nothing Then
                MessageBox.Show("Please select the item you want to delete")
                Exit Sub
            End If

            ' This comparison is case-sensitive, unlike the lower-cased name checks below.
            If String.Equals(TreeView1.SelectedNode.Name, "Allocated") Then
                BindingSource1.Current("KeySkill") = ""
                BindingSource1.EndEdit()
                ' Returns before the node removal at the end, because the whole tree is rebuilt
                ' instead.
                ShowTreePanel(sContactId)
                Exit Sub
            End If

            If TreeView1.SelectedNode.Tag Is Nothing Then
                If TreeView1.SelectedNode.Name.ToLower.Equals("notlisted") Then
                    BindingSource1.Current("Sector") = ""
                    BindingSource1.EndEdit()
                Else
                    ' Any other untagged name changes no data, but the node is still removed at
                    ' the end.
                    Select Case TreeView1.SelectedNode.Name.ToLower
                        Case "nationality"
                            drCandidate("Nationality") = String.Empty

                        Case "nationality2"
                            drCandidate("Nationality2") = String.Empty

                    End Select
                End If
            Else
                ' A tagged node whose text equals the current Sector value is the contact's own
                ' sector. Its Sector column is cleared, its SectorInstances row, matched by
                ' SectorId = Tag, is deleted, and the node is removed.
                If String.Equals(TreeView1.SelectedNode.Text, BindingSource1.Current("Sector").ToString) = True Then
                    BindingSource1.Current("Sector") = String.Empty
                    BindingSource1.EndEdit()
                    Dim dr As DataRow = ds.Tables("SectorInstances").Select().FirstOrDefault(Function(p As DataRow) p("SectorId") = TreeView1.SelectedNode.Tag)

                    If dr IsNot Nothing Then
                        dr.Delete()
                    End If
                    TreeView1.SelectedNode.Remove()
                    Exit Sub
                End If

                Dim dro As DataRow

                ' SectorInstances rows are matched by scanning on SectorId. Other tables use
                ' Rows.Find, which needs a primary key and looks the Tag up as that key value.
                Select Case TreeView1.SelectedNode.Name.ToLower
                    Case "sectorinstances"
                        dro = ds.Tables(TreeView1.SelectedNode.Name).Select().FirstOrDefault(Function(p As DataRow) p("SectorId") = TreeView1.SelectedNode.Tag)
                    Case Else
                        dro = ds.Tables(TreeView1.SelectedNode.Name).Rows.Find(TreeView1.SelectedNode.Tag)
                End Select

                ' When no row matches, nothing is deleted, but the node is still removed below.
                If dro IsNot Nothing Then
                    dro.Delete()
                End If
            End If
            TreeView1.SelectedNode.Remove()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Position is -1 when BindingSource3 has no current item, so EndEdit is skipped then.
    ''' </summary>
    Private Sub TextBox20_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox20.Leave
        If BindingSource3.Position <> -1 Then BindingSource3.EndEdit()
    End Sub

    ''' <summary>
    ''' Shared Leave handler for the contact text boxes. It commits the edit, and only if the user
    ''' changed the text it stamps Lastupdate and resets any highlight colour. Clearing Modified
    ''' stops a later Leave without typing from stamping the row again.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Leave, TextBox3.Leave, TextBox4.Leave,
         TextBox5.Leave, TextBox6.Leave, TextBox27.Leave, TextBox7.Leave, TextBox8.Leave, TextBox14.Leave, TextBox15.Leave

        Try
            BindingSource1.EndEdit()
            ' Position -1 means there is no current row to stamp.
            If BindingSource1.Position = -1 Then Exit Sub
            If DirectCast(sender, TextBox).Modified Then
                BindingSource1.Current.Item("Lastupdate") = Date.Now
                DirectCast(sender, TextBox).BackColor = SystemColors.Window
                DirectCast(sender, TextBox).Modified = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only direct children of Panel1 are changed, and the type test is exact, so subclasses of
    ''' these controls are left alone. The five link labels are then re-enabled so their navigation
    ''' stays usable on a read-only record.
    ''' </summary>
    Public Sub OnReadOnly()
        For Each ctrl As Control In Panel1.Controls
            If ctrl.GetType Is GetType(TextBox) Then
                DirectCast(ctrl, TextBox).ReadOnly = True
            ElseIf ctrl.GetType Is GetType(LinkLabel) Then
                DirectCast(ctrl, LinkLabel).Enabled = False
            ElseIf ctrl.GetType Is GetType(CheckBox) Then
                DirectCast(ctrl, CheckBox).Enabled = False
            End If
        Next
        LinkLabel5.Enabled = True
        LinkLabel6.Enabled = True
        LinkLabel9.Enabled = True
        LinkLabel10.Enabled = True
        LinkLabel3.Enabled = True
    End Sub

    ''' <summary>
    ''' Highlights the control for a required field, but only when Id is the contact now shown.
    ''' Address parts map to ListBox1, sector to LinkLabel13, and phones to fixed text boxes. Any
    ''' other field is found by its binding member. For example, table " Contacts " and field
    ''' "Email" reach the loop as "contacts" and "email".
    ''' </summary>
    Private Sub OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)
        If sContactId = Id Then
            Select Case table.Trim.ToLower
                Case "contacts"
                    If field.ToLower = "address1" Or
                        field.ToLower = "address2" Or
                        field.ToLower = "address3" Or
                        field.ToLower = "postcode" Or
                        field.ToLower = "city" Then
                        ListBox1.BackColor = Color.LawnGreen
                    ElseIf field.ToLower = "sector" Then
                        LinkLabel13.BackColor = Color.LawnGreen
                    Else
                        Select Case field.ToLower
                            Case "mobiletel"
                                TextBox5.BackColor = Color.LawnGreen

                            Case "worktel"
                                TextBox4.BackColor = Color.LawnGreen

                            Case "directtel"
                                TextBox9.BackColor = Color.LawnGreen

                            Case "hometel"
                                TextBox6.BackColor = Color.LawnGreen

                            Case Else
                                ' Bound controls scanned before the match are reset to the Window
                                ' colour. The loop stops at the first match, so controls after it
                                ' keep their colour.
                                For Each ctrl As Control In Panel1.Controls
                                    If ctrl.DataBindings.Count > 0 Then
                                        If ctrl.DataBindings(0).BindingMemberInfo.BindingMember.ToLower = field.Trim.ToLower Then
                                            ctrl.BackColor = Color.LawnGreen
                                            ctrl.ForeColor = SystemColors.ControlText
                                            Exit For
                                        Else
                                            ctrl.BackColor = SystemColors.Window
                                        End If
                                    End If
                                Next

                        End Select
                    End If
                ' A required segment field highlights the whole tree, since there is no single
                ' control for it.
                Case "sgmtinstances"
                    TreeView1.BackColor = Color.LawnGreen
            End Select
        End If
    End Sub


    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        Try
            ' Unchecking removes the agreed terms both from the local table and from the database.
            ' The local table is cleared only after the database delete succeeds. Any error is shown.
            If Not CheckBox2.Checked Then
                ' Doubling single quotes keeps the contact id inside the SQL string literal.
                ' CheckedChanged fires for changes made in code as well as by the user.
                If Not RRdata.DataSave.SQLNonQuery(String.Format("Delete From ClientTerms Where ContactId = '{0}'", sContactId.Replace("'", "''"))) Then
                    MessageBox.Show("The Agreed Terms record could not be deleted")
                    Exit Sub
                End If
                ds.Tables("ClientTerms").Clear()
                ShowStatus(Me, "Agreed Terms record deleted")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the e-mail address after validation. A leading "!" turns it red and stops. A leading
    ''' "?" marks an earlier failure and is stripped, along with any other "?", before re-checking.
    ''' For example, "bob@x" fails and becomes red "?bob@x"; the next validation turns it back into
    ''' "bob@x" and checks it again.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.StartsWith("!") Then
            TextBox7.ForeColor = Color.Red
            Return
        ElseIf TextBox7.Text.StartsWith("?") Then
            TextBox7.Text = TextBox7.Text.Trim.Replace("?", "")
        End If

        If TextBox7.Text.Trim <> "" Then
            If Not isPartForm Then
                If drCandidate IsNot Nothing Then
                    ' A null RejectedKQ is defaulted to False and committed, so the test below
                    ' never reads DBNull.
                    If drCandidate.IsNull("RejectedKQ") Then
                        drCandidate("RejectedKQ") = False
                        drCandidate.EndEdit()
                    End If

                    ' A rejected address is shown in orange and not checked further.
                    If drCandidate("RejectedKQ") Then
                        TextBox7.ForeColor = Color.Orange
                        Exit Sub
                    End If
                End If


                If Not CheckEmailAddress.IsValidEmail(TextBox7.Text.Trim) Then
                    TextBox7.ForeColor = Color.Red
                    TextBox7.Text = "?" + TextBox7.Text
                Else
                    TextBox7.ForeColor = Color.Blue
                End If
                ' Commits the text, including any "?" prefix just added. This is reached only when
                ' not on the part form.
                BindingSource1.EndEdit()
            End If
        End If

    End Sub

    Private Sub LinkLabel24_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel24.LinkClicked
        ' The current access list seeds the dialog. It is written back only on OK, and the dialog
        ' is disposed either way.
        Dim f As New TeamsList(CStr(dvContacts("AccessList")))
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            dvContacts("AccessList") = f.AccessList
            dvContacts.EndEdit()
        End If
        f.Dispose()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ShowNameForm()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ' Both Company and CompanyId must be non-empty. And evaluates both sides. The
            ' restriction check runs before any company form is opened.
            If BindingSource1.Current("Company").ToString <> "" And BindingSource1.Current("CompanyId").ToString <> "" Then

                If Datasource.IsRestricted(BindingSource1.Current("CompanyId").ToString, "Company") Then
                    MessageBox.Show("Access to this company is restricted")
                Else
                    DisplayForms.ShowForm(GetType(Company2), CStr(BindingSource1.Current("Company")), BindingSource1.Current("CompanyId"))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Moving focus off the active text box raises its Leave, so its edit is committed before
        ' the dialog opens.
        Panel1.Focus()
        If bAlreadySetup AndAlso
            BindingSource1.Current IsNot Nothing Then
            BindingSource1.EndEdit()
            Address = Application.Factory.GetContactAddress(sContactId, "Contact", Datasource)
            ' The AddressChange handler is attached only while the dialog is open and is removed
            ' before Dispose.
            AddHandler Address.AddressChange, AddressOf AddressChanged
            Address.ShowDialog()
            RemoveHandler Address.AddressChange, AddressOf AddressChanged
            Address.Dispose()
        End If


    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            Panel1.Focus()
            ' This link does not wait for bAlreadySetup; it needs only a current row.
            If BindingSource1.Current Is Nothing Then Exit Sub
            BindingSource1.EndEdit()
            With Application.Factory.GetMailer(sContactId)
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            MessageBox.Show("DalroNor " + ex.ToString)
        End Try

    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Panel1.Focus()
        If bAlreadySetup AndAlso
            BindingSource1.Current IsNot Nothing Then
            BindingSource1.EndEdit()
            Panel1.Focus()
            ' The menu opens at offset (30, 10) inside LinkLabel6.
            ContextMenu6.Show(LinkLabel6, New Point(30, 10))
        End If
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Panel1.Focus()
        If bAlreadySetup AndAlso
            BindingSource1.Current IsNot Nothing Then
            BindingSource1.EndEdit()
            With Application.Factory.GetContactMore(sContactId)
                .ShowDialog()
                .Dispose()
            End With
        End If
    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Panel1.Focus()
        If bAlreadySetup AndAlso
            BindingSource1.Current IsNot Nothing Then
            BindingSource1.EndEdit()
            ' Skill rows for this contact already held locally decide whether the server must be
            ' asked.
            Dim dr() As DataRow = ds.Tables("SkillInstances").Select(String.Format("ObjectId = '{0}'", sContactId))
            ' Skills are fetched from the server only when the contact has skills and none are
            ' loaded yet, so repeat clicks reuse the local rows.
            If BindingSource1.Current("HasSkills") And dr.Length = 0 Then
                Cursor = Cursors.WaitCursor
                Dim dt As DataTable = RRdata.DataServer.SQLQuery("SkillInstances", String.Format("Select * FROM SkillInstances WHERE ObjectId='{0}'", sContactId.Replace("'", "''")))
                ' AcceptChanges marks the fetched rows Unchanged, and Merge keeps that state, so
                ' the rows are not later saved as new inserts.
                dt.AcceptChanges()
                ds.Merge(dt)
                dt.Dispose()
                Cursor = Cursors.Default
            End If
            With Application.Factory.Skills(sContactId)
                .ShowDialog()
                .Dispose()
            End With
        End If
    End Sub


    ''' <summary>
    ''' Offers phone actions for the mobile number, and does nothing while it is empty.
    ''' Click-to-dial uses the MobileTelTemplate column. Otherwise, a service of type 33 offers a
    ''' dial-or-text menu, and without one the text is sent directly.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Try
            Panel1.Focus()
            If Not bAlreadySetup Then Exit Sub

            BindingSource1.EndEdit()
            If String.IsNullOrEmpty(BindingSource1.Current("MobileTel").ToString) Then
                Exit Sub
            End If

            If spsClickToDial Then
                SPSCTD(BindingSource1.Current("MobileTelTemplate").ToString)
            Else
                If dtServices.Select("ServiceType=33").Length > 0 Then
                    With ContextMenu1
                        .MenuItems.Clear()
                        .MenuItems.Add("Dial number", AddressOf DialNumber)
                        .MenuItems.Add("Send Text", AddressOf SendText)
                        .Show(TextBox5, New System.Drawing.Point(10, 10))
                    End With
                Else
                    SendSMS()
                End If
            End If
        Catch sex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")

        Catch ex As Exception
            MessageBox.Show("DalroNor " + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a text only if the number is non-empty, a service of type 2 or 23 exists, and the
    ''' manager-only setting permits this user.
    ''' </summary>
    Private Sub SendSMS()
        Try
            If String.IsNullOrEmpty(BindingSource1.Current("MobileTel").ToString) Then
                Exit Sub
            End If

            If dtServices.Select("ServiceType=2 OR ServiceType=23").Length = 0 Then Exit Sub

            If Application.Settings.SMSManagerOnly AndAlso Not Application.Settings.IsManager Then
                MessageBox.Show("You must be a Manager to send SMS texts.")
                Exit Sub
            End If

            Dim text As String = ""
            Dim form As Object
            Dim tel As String = BindingSource1.Current("MobileTel").ToString
            ' MobileTelConditioning returns Nothing for numbers it cannot use, and sending stops
            ' here.
            tel = MobileTelConditioning(BindingSource1.Current("MobileTel").ToString)
            If tel Is Nothing Then Exit Sub
            If SMS Is Nothing Then
                ' form is typed Object, so ShowDialog, GetText and Dispose are bound at run time.
                form = Application.Factory.GetQuickText(tel)
            Else
                ' When SMS is set, the dialog gets number, display name and first name joined by
                ' "|".
                form = Application.Factory.GetQuickText(tel & "|" & BindingSource1.Current("DisplayName").ToString & "|" & BindingSource1.Current("FirstName").ToString)
            End If
            ' An empty text is not logged.
            If CInt(form.ShowDialog()) = DialogResult.OK Then
                text = form.GetText
                If text <> "" Then
                    ' The log text is kept as typed and the number has its spaces removed.
                    Datasource.CreateLog(0, sContactId,
                                                      "Mobile Text sent: " & text,
                                                      text & vbNewLine & RemoveSpaces(BindingSource1.Current("MobileTel").ToString), 4, Date.Now, "")
                    ' Sending a text counts as an update of the contact.
                    BindingSource1.Current("LastUpdate") = Date.Now
                    BindingSource1.EndEdit()
                End If
            End If
            form.Dispose()

        Catch sex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")

        Catch ex As Exception
            MessageBox.Show("DalroNor " + ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Cleans a number into a national dialling form. A leading "+" becomes "00", then everything
    ''' but digits is dropped. A leading 0 is added only when none exists. For example, "+44 7700
    ''' 900123" gives "00447700900123", and "7700 900123" gives "07700900123".
    ''' </summary>
    Private Function SPSTelConditioning(ByVal rawNumber As String) As String
        If String.IsNullOrEmpty(rawNumber.Trim) Then Return ""
        Dim tel = rawNumber.Trim
        If tel.StartsWith("+") Then
            tel = "00" & tel.Substring(1)
        End If
        tel = New String(tel.Trim.Where(Function(c) Char.IsDigit(c)).ToArray)
        If String.IsNullOrEmpty(tel) Then
            Return ""
        ElseIf tel.StartsWith("00") Then
            Return tel
        ElseIf tel.StartsWith("0") Then
            Return tel
        Else
            Return "0" & tel
        End If
    End Function

    ''' <summary>
    ''' Keeps only digits, then builds an international form with no leading zeros before passing it
    ''' to MobileTelCheck. "0044…" loses its "00". "07700 900123" becomes "447700900123". A bare
    ''' "7…" is given "44". Anything else passes as it is. A value with no digits returns Nothing.
    ''' </summary>
    Private Function MobileTelConditioning(ByVal rawNumber As String) As String
        rawNumber = New String(rawNumber.Trim.Where(Function(c) Char.IsDigit(c)).ToArray)
        If String.IsNullOrEmpty(rawNumber) Then
            Return Nothing
        ElseIf Not IsNumeric(rawNumber) Then
            Return Nothing
        ElseIf rawNumber.StartsWith("00") Then
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            Return MobileTelCheck("44" & rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            Return MobileTelCheck("44" & rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If
    End Function

End Class
