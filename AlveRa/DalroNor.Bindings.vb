' Binds the contact form's text boxes and check boxes to fields of the current contact record,
' then shapes which controls are editable, visible and coloured for that record. Bindings links
' each control to a column of BindingSource1 (salary to BindingSource3) and adds Format and Parse
' handlers that turn DBNull into False, zero or empty text, and that copy telephone edits with
' spaces removed into drContact. Optional columns are checked in ContactsTable first, and their
' controls are hidden or disabled when a column is absent. UserControl applies permission
' settings, SetContact rearranges the layout by the record's Descriptor, and SetBackGround colours
' Panel1 from a status lookup after calling Style. Bindings, SetContact and SetBackGround catch
' exceptions and show the full exception text in a message box instead of passing them on.
Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBox16 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox11 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox13 As System.Windows.Forms.TextBox
    Private WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel12 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel18 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel20 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel22 As System.Windows.Forms.LinkLabel
    Protected WithEvents TextBox18 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Meant to run once per form instance. Adding a second Text or Checked binding to the same
    ''' control raises an exception, which the catch turns into a message box, and the remaining
    ''' bindings are then skipped.
    ''' </summary>
    Private Sub Bindings()
        Try
            TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "DisplayName"))
            TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "JobTitle"))
            TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "Company"))
            TextBox10.DataBindings.Add(New Binding("Text", BindingSource1, "Type"))
            TextBox11.DataBindings.Add(New Binding("Text", BindingSource1, "ContactSource"))
            TextBox7.DataBindings.Add(New Binding("Text", BindingSource1, "Email"))
            ' The telephone boxes are bound to the template columns. Their Parse handlers also
            ' write the typed text, with spaces removed, into a separate drContact column. e.Value
            ' is left unchanged, so the template column still receives the text exactly as typed.
            Dim pTelTemplate As New Binding("Text", BindingSource1, "TelTemplate")
            AddHandler pTelTemplate.Parse, AddressOf ParseWorkTel
            TextBox4.DataBindings.Add(pTelTemplate)
            Dim pTelMobileTemplate As New Binding("Text", BindingSource1, "MobileTelTemplate")
            AddHandler pTelMobileTemplate.Parse, AddressOf ParseMobileTel
            TextBox5.DataBindings.Add(pTelMobileTemplate)
            Dim pTelHomeTemplate As New Binding("Text", BindingSource1, "HomeTelTemplate")
            AddHandler pTelHomeTemplate.Parse, AddressOf ParseHomeTel
            TextBox6.DataBindings.Add(pTelHomeTemplate)
            ' The bound column here is JobCategory, while its Parse handler writes the stripped
            ' text to DirectTel.
            Dim pTelDirectTemplate As New Binding("Text", BindingSource1, "JobCategory")
            AddHandler pTelDirectTemplate.Parse, AddressOf ParseDirectTel
            TextBox9.DataBindings.Add(pTelDirectTemplate)
            TextBox27.DataBindings.Add(New Binding("Text", BindingSource1, "Department"))
            TextBox12.DataBindings.Add(New Binding("Text", BindingSource1, "Location"))
            TextBox14.DataBindings.Add(New Binding("Text", BindingSource1, "ContactStatus"))
            TextBox18.DataBindings.Add(New Binding("Text", BindingSource1, "Username"))
            ' Username2 is optional. Without it, TextBox22 stays unbound and LinkLabel39 is
            ' disabled.
            If Datasource.ContactsTable.Columns.Contains("Username2") Then
                TextBox22.DataBindings.Add(New Binding("Text", BindingSource1, "Username2"))
            Else
                LinkLabel39.Enabled = False
            End If
            ' Salary is the one binding on BindingSource3, so it follows that source's current
            ' position rather than BindingSource1's.
            Dim pSalary As New Binding("Text", BindingSource3, "CurrentSalary")
            AddHandler pSalary.Parse, AddressOf ParseSalary
            TextBox20.DataBindings.Add(pSalary)
            ' FormatBoolean serves both directions. DBNull becomes False so Checked never receives
            ' a null, and any other value passes through untouched.
            Dim pAgreedToEmail As New Binding("Checked", BindingSource1, "AgreedToEmail")
            AddHandler pAgreedToEmail.Format, AddressOf FormatBoolean
            AddHandler pAgreedToEmail.Parse, AddressOf FormatBoolean
            CheckBox1.DataBindings.Add(pAgreedToEmail)
            Dim pAgreedTerms As New Binding("Checked", BindingSource1, "AgreedTerms")
            AddHandler pAgreedTerms.Format, AddressOf FormatBoolean
            AddHandler pAgreedTerms.Parse, AddressOf FormatBoolean
            CheckBox2.DataBindings.Add(pAgreedTerms)

            ' Export and Embargoed are optional columns. When absent, their check boxes are hidden
            ' rather than disabled.
            If Datasource.ContactsTable.Columns.Contains("Export") Then
                Dim pExport As New Binding("Checked", BindingSource1, "Export")
                AddHandler pExport.Format, AddressOf FormatBoolean
                AddHandler pExport.Parse, AddressOf FormatBoolean
                CheckBox8.DataBindings.Add(pExport)
            Else
                CheckBox8.Visible = False
            End If

            If Datasource.ContactsTable.Columns.Contains("Embargoed") Then
                Dim pEmbargoed As New Binding("Checked", BindingSource1, "Embargoed")
                AddHandler pEmbargoed.Format, AddressOf FormatBoolean
                AddHandler pEmbargoed.Parse, AddressOf FormatBoolean
                CheckBox6.DataBindings.Add(pEmbargoed)
            Else
                CheckBox6.Visible = False
            End If
            ' Current(1) is the second column of the current row, which SetBackGround also reads
            ' as the descriptor. CV date mode needs all three conditions: that value is 2,
            ' CandidateAltContact is off, and dtSettings has no row with Id 258. Because the
            ' operator is And, every operand is evaluated. Otherwise TextBox15 shows AltContact.
            If BindingSource1.Current(1) = 2 And DirectCast(RSObjectModel.Application.Settings, Settings).CandidateAltContact = False And (From p In dtSettings Where p("Id") = 258).Count = 0 Then
                LinkLabel11.Text = "CV Date"
                TextBox15.ReadOnly = True
                ' Without a DateCVAdded column, TextBox15 is still labelled "CV Date" and made
                ' read-only, but left unbound.
                If Datasource.ContactsTable.Columns.Contains("DateCVAdded") Then
                    Dim pDateCVAdded As New Binding("Text", BindingSource1, "DateCVAdded")
                    ' There is only a Format handler, so the date is display-only. It appears as a
                    ' two-digit day, an abbreviated month name and a four-digit year.
                    AddHandler pDateCVAdded.Format, New ConvertEventHandler(AddressOf FormatDate)
                    TextBox15.DataBindings.Add(pDateCVAdded)
                End If
            Else
                TextBox15.DataBindings.Add(New Binding("Text", BindingSource1, "AltContact"))
            End If


            Dim pCandidateRef As New Binding("Text", BindingSource1, "CandidateRef")
            ' FormatNumber shows both DBNull and 0 as "0". With no Parse handler, typed text goes
            ' back to CandidateRef without conversion.
            AddHandler pCandidateRef.Format, AddressOf FormatNumber
            TextBox16.DataBindings.Add(pCandidateRef)
            If Datasource.ContactsTable.Columns.Contains("SubLocation") Then
                TextBox13.DataBindings.Add(New Binding("Text", BindingSource1, "SubLocation"))
            Else
                TextBox13.Enabled = False
                LinkLabel22.Enabled = False
            End If
            If Datasource.ContactsTable.Columns.Contains("Newsletter") Then
                ' The binding is kept in a field rather than a local, so other members of the
                ' class can reach it after setup.
                CheckBox4Binding1 = New Binding("Checked", BindingSource1, "Newsletter")
                AddHandler CheckBox4Binding1.Format, AddressOf FormatBoolean
                AddHandler CheckBox4Binding1.Parse, AddressOf FormatBoolean
                CheckBox4.DataBindings.Add(CheckBox4Binding1)
            Else
                CheckBox4.Enabled = False
            End If
            ' hasRestricted records that the Restricted binding exists. SetContact shows CheckBox5
            ' only when this flag is set and AllowRestrictedAccess also returns true.
            If DirectCast(RSObjectModel.Application.Settings, Settings).HasRestricted Then
                hasRestricted = True
                CheckBox5Binding1 = New Binding("Checked", BindingSource1, "Restricted")
                AddHandler CheckBox5Binding1.Format, AddressOf FormatBoolean
                AddHandler CheckBox5Binding1.Parse, AddressOf FormatBoolean
                CheckBox5.DataBindings.Add(CheckBox5Binding1)
            End If
            If Datasource.ContactsTable.Columns.Contains("Discipline") Then
                TextBox8.DataBindings.Add(New Binding("Text", BindingSource1, "Discipline"))
            End If
            ' When the column exists, the check box is also made visible. When it is missing, the
            ' box is only disabled, and its visibility stays as the designer left it.
            If Datasource.ContactsTable.Columns.Contains("LinkedInConnected") Then
                Dim pLinkedInConnected As New Binding("Checked", BindingSource1, "LinkedInConnected")
                AddHandler pLinkedInConnected.Format, AddressOf FormatBoolean
                AddHandler pLinkedInConnected.Parse, AddressOf FormatBoolean
                CheckBox7.DataBindings.Add(pLinkedInConnected)
                CheckBox7.Visible = True
            Else
                CheckBox7.Enabled = False
            End If

            ' StartYear is bound without a column check, so a missing column raises an exception
            ' here.
            TextBox21.DataBindings.Add(New Binding("Text", BindingSource1, "StartYear"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' DBNull shows as empty text. Any other value goes through CDate and is formatted with the
    ''' fixed day-month-year pattern.
    ''' </summary>
    Private Sub FormatDate(ByVal send As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = ""
        Else
            e.Value = CDate(e.Value).ToString("dd MMM yyyy")

        End If
    End Sub
    ''' <summary>
    ''' Each Parse handler writes the cleaned text into drContact under its own column name. The
    ''' value passed on to the bound template column is not altered.
    ''' </summary>
    Private Sub ParseWorkTel(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        drContact("WorkTel") = RemoveSpaces(e.Value.ToString)
    End Sub
    Private Sub ParseMobileTel(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        drContact("MobileTel") = RemoveSpaces(e.Value.ToString)
    End Sub
    Private Sub ParseHomeTel(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        drContact("HomeTel") = RemoveSpaces(e.Value.ToString)
    End Sub
    Private Sub ParseDirectTel(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        drContact("DirectTel") = RemoveSpaces(e.Value.ToString)
    End Sub
    ''' <summary>
    ''' Used as both Format and Parse handler. Only DBNull is replaced; for example, True or False
    ''' reach the control or the column unchanged.
    ''' </summary>
    Private Sub FormatBoolean(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' The comparison with 0 is late-bound. For example, DBNull or 0 become "0", while 42 is left
    ''' for default formatting.
    ''' </summary>
    Private Sub FormatNumber(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = "0"
        ElseIf e.Value = 0 Then
            e.Value = "0"
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Forwards the style name carried in StringArgs.Data to Style.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' The prefixes are tested in order, so "Office" matches "O" and gets RGB 235,236,240. "RIS"
    ''' and unmatched names get the same colour.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        Panel1.BackColor = Color.FromArgb(239, 239, 239)
        For Each Item As Control In Panel1.Controls
            ' These are exact type tests on Panel1's direct children only. A LinkLabel, though
            ' derived from Label, does not match, and nested controls are not reached.
            If Item.GetType Is GetType(Label) Or Item.GetType Is GetType(CheckBox) Then
                If Style.StartsWith("O") Then
                    Item.BackColor = Color.FromArgb(235, 236, 240)
                ElseIf Style.StartsWith("ID") Then
                    Item.BackColor = SystemColors.ControlLight
                ElseIf Style.StartsWith("Sil") Then
                    Item.BackColor = Color.Gainsboro
                ElseIf Style.StartsWith("RIS") Then
                    Item.BackColor = SystemColors.ControlLightLight
                Else
                    Item.BackColor = SystemColors.ControlLightLight
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The loop sets a baseline from the read-only check. Every assignment after it overrides that
    ''' baseline, so the order of statements decides the final state.
    ''' </summary>
    Private Sub UserControl(ByRef ctrl As Control)
        Dim ReadOnlyUser As Boolean = Datasource.IsReadOnlyUser(sContactId)
        Dim CanEdit As Boolean = LinkLabel19.Enabled
        For Each Item As Control In ctrl.Controls
            ' Exact type tests again, so LinkLabel is listed separately from Label and subclasses
            ' are skipped.
            If Item.GetType Is GetType(LinkLabel) Or Item.GetType Is GetType(CheckBox) Or Item.GetType Is GetType(Button) Then
                Item.Enabled = Not ReadOnlyUser
            End If
            If Item.GetType Is GetType(TextBox) Then
                DirectCast(Item, TextBox).ReadOnly = ReadOnlyUser
            End If
        Next

        ' These three links are re-enabled even for read-only users. LinkLabel10 is then turned
        ' off when the current user's UserStatus is 4.
        LinkLabel9.Enabled = True
        LinkLabel10.Enabled = True
        LinkLabel29.Enabled = True
        ' Rows.Find looks up userId against the primary key of dtUsers.
        If CInt(dtUsers.Rows.Find(userId).Item("UserStatus")) = 4 Then
            LinkLabel10.Enabled = False
        End If

        ' Always read-only here, whatever the user's permission.
        TextBox15.ReadOnly = True
        TextBox18.ReadOnly = True
        If RSObjectModel.Application.Settings.SectorMenuOnly Then
            TextBox8.ReadOnly = True
            TextBox14.ReadOnly = True
            TextBox11.ReadOnly = True
            TextBox10.ReadOnly = True
        End If
        TextBox2.ReadOnly = DirectCast(RSObjectModel.Application.Settings, Settings).JobTitleMustSelect
        ' CheckBox2 follows IsManager alone, so a read-only manager still gets it enabled.
        If DirectCast(RSObjectModel.Application.Settings, Settings).IsManager Then
            CheckBox2.Enabled = True
        Else
            CheckBox2.Enabled = False
        End If


        ' Only disables the box. A manager, or a setup without NewsletterByManager, keeps whatever
        ' the loop set.
        If DirectCast(RSObjectModel.Application.Settings, Settings).NewsletterByManager And DirectCast(RSObjectModel.Application.Settings, Settings).IsManager = False Then
            CheckBox4.Enabled = False
        End If

        TextBox1.ReadOnly = True
        ' With EditTelsByForm on, telephone and e-mail edits go through Button3 instead of direct
        ' typing. With it off, Button3 is disabled and the boxes keep the loop's state.
        If DirectCast(RSObjectModel.Application.Settings, Settings).EditTelsByForm Then
            Button3.Enabled = True
            TextBox9.ReadOnly = True
            TextBox4.ReadOnly = True
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox7.ReadOnly = True
        Else
            Button3.Enabled = False
        End If
    End Sub

    Private Sub SetContact()

        Try
            ' Calls the validation handler directly with a Nothing event argument, so that handler
            ' must not read its e parameter.
            TextBox7_Validated(Me, Nothing)

            If hasRestricted And DirectCast(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then
                CheckBox5.Visible = True
            Else
                CheckBox5.Visible = False
            End If

            ' Resets TextBox14's appearance each time a contact is set, so styling from an earlier
            ' record does not carry over.
            TextBox14.BackColor = SystemColors.Window
            TextBox14.ForeColor = SystemColors.WindowText
            TextBox14.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            ' The layout block runs only when Descriptor is a boxed Integer. DBNull or any other
            ' type skips everything below, tooltips included.
            If BindingSource1.Current("Descriptor").GetType Is GetType(Integer) Then
                Dim descriptor = BindingSource1.Current("Descriptor")
                ' Descriptor 0 or 1 gets one layout and 2 or 3 another. Other integers change no
                ' layout but still reach the Label39 check and the tooltips.
                If descriptor = 0 OrElse descriptor = 1 Then
                    CheckBox8.Visible = False
                    CheckBox2.Visible = True
                    MenuItem6.Enabled = False
                    MenuItem7.Enabled = False
                    MenuItem9.Enabled = True
                    Label4.Visible = False
                    TextBox16.Visible = False
                    LinkLabel15.Visible = False
                    TextBox11.Visible = True
                    LinkLabel12.Visible = True
                    LinkLabel20.Visible = True
                    TextBox15.AllowDrop = True
                    Label3.Visible = False
                    TextBox20.Visible = False
                    CheckBox6.Visible = True
                    LinkLabel37.Visible = False
                    LinkLabel38.Visible = False
                    LinkLabel21.Visible = False
                    ' Rows in dtSettings act as switches by existence alone. Ids 259, 237, 189 and
                    ' 258 each turn on one variation when at least one row with that Id is
                    ' present.
                    If (From p In dtSettings Where p("Id") = 259).Count > 0 Then
                        Label4.Text = "Client Ref"
                        Label4.Visible = True
                        TextBox16.Visible = True
                    End If
                    If (From p In dtSettings Where p("Id") = 237).Count > 0 Then LinkLabel15.Visible = True
                ElseIf descriptor = 2 OrElse descriptor = 3 Then
                    If (From p In dtSettings Where p("Id") = 189).Count > 0 Then
                        CheckBox8.Visible = True
                    Else
                        CheckBox8.Visible = False
                    End If
                    MenuItem6.Enabled = True
                    MenuItem7.Enabled = True
                    MenuItem9.Enabled = True
                    CheckBox2.Visible = False
                    Label4.Visible = True
                    TextBox16.Enabled = True
                    TextBox16.Visible = True
                    TextBox11.Visible = True
                    LinkLabel12.Visible = False
                    LinkLabel15.Visible = True
                    TextBox15.ReadOnly = True

                    ' Drop onto TextBox15 stays allowed when CandidateAltContact is on, matching
                    ' the AltContact binding that Bindings chose in that case.
                    If DirectCast(RSObjectModel.Application.Settings, Settings).CandidateAltContact = False Then
                        TextBox15.AllowDrop = False
                    End If
                    Label3.Visible = True
                    TextBox20.Visible = True
                    If Datasource.ContactsTable.Columns.Contains("Embargoed") Then
                        CheckBox6.Visible = True
                    Else
                        CheckBox6.Visible = False
                    End If
                    If DirectCast(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                        LinkLabel22.Text = "Relocate"
                        If Not DirectCast(RSObjectModel.Application.Settings, Settings).IsAdministrator Then CheckBox1.Enabled = False
                    End If
                    If (From p In dtSettings Where p("Id") = 259).Count > 0 Then
                        Label4.Text = "Prsnl Ref"
                    End If
                    If (From p In dtSettings Where p("Id") = 258).Count > 0 Then
                        LinkLabel11.Text = "Agency"
                        LinkLabel11.Visible = True
                        TextBox15.Visible = True
                        LinkLabel18.Text = "Service"
                        LinkLabel34.Visible = False
                    End If
                End If
                If (From p In dtSettings Where p("Id") = 258).Count > 0 Then
                    Label39.Text = "Team"
                End If

                ' Each tooltip shows the box's full text, which helps when a value is wider than
                ' its box.
                ToolTip2.SetToolTip(TextBox7, TextBox7.Text)
                ToolTip3.SetToolTip(TextBox3, TextBox3.Text)
                ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
                ToolTip6.SetToolTip(Button3, "Edit Tel and E-Mail details")
                ToolTip7.SetToolTip(TextBox12, TextBox12.Text)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Starts with Style("Office") so label and check box colours are reset before any status
    ''' colour is applied.
    ''' </summary>
    Private Sub SetBackGround()
        Try
            Dim dvLookup As DataView = Nothing
            Dim TypeID As Integer

            Style("Office")

            ' A null Descriptor leaves only the Office styling. Current(1) below is assumed to be
            ' that same column.
            If DirectCast(BindingSource1.Current, DataRowView).Row.IsNull("Descriptor") Then Exit Sub
            Dim Descriptor = BindingSource1.Current(1)
            ' Clients and the value 0 use the client status view (type 1). Candidates use the
            ' candidate view (type 2). Any other value exits before any colour change.
            If Descriptor = 0 OrElse Descriptor = RRModule.Clients Then
                dvLookup = menuSource.ClientStatus
                TypeID = 1
            ElseIf Descriptor = RRModule.Candidates Then
                dvLookup = menuSource.CandidateStatus
                TypeID = 2
            Else
                Exit Sub
            End If

            ' Single quotes are doubled to fit the filter literal; for example, a status of Won't
            ' Call becomes 'Won''t Call'.
            dvLookup.RowFilter = String.Format("StatusValue = '{0}' AND StatusType = {1}", BindingSource1.Current("ContactStatus").ToString.Replace("'", "''"), TypeID)
            ' BackColour holds an integer ARGB value. The first matching row wins, and with no
            ' match or a null value Panel1 keeps its colour.
            If dvLookup.Count > 0 AndAlso dvLookup(0).Row.IsNull("BackColour") = False Then Panel1.BackColor = Color.FromArgb(CInt(dvLookup(0)("BackColour")))

            ' An embargoed record turns the panel red, overriding the status colour.
            If Datasource.ContactsTable.Columns.Contains("Embargoed") Then
                If Not BindingSource1.Current.Row.IsNull("Embargoed") Then
                    If BindingSource1.Current("Embargoed") Then
                        Panel1.BackColor = Color.FromArgb(246, 59, 59)
                    End If
                End If
            End If

            ' Unlike Style, this loop includes LinkLabel, so links take on the panel colour too.
            For Each Item As Control In Panel1.Controls
                If Item.GetType Is GetType(Label) Or Item.GetType Is GetType(CheckBox) Or Item.GetType Is GetType(LinkLabel) Then
                    Item.BackColor = Panel1.BackColor
                End If
            Next
            dvLookup.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
