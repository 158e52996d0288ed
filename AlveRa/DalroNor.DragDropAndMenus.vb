' Drag-and-drop and context-menu handlers for a contact edit form, all editing the contact row
' exposed by BindingSource1.Current and committing each change with EndEdit. Drags carry a
' comma-separated "code,value" string: ListBox1 starts one with code "0" and the current
' sContactId. The drop targets pick their action from that leading code. ContextMenu1 is shared by
' several pickers, so each pick handler detaches itself from every item once it has run. The star
' rating uses -1 for "no rating", which ShowStars both writes for null and displays as blank.
Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serves as the focus target that TextBox_DragDrop moves to after filling a text box.
    ''' </summary>
    Friend WithEvents LinkLabel1 As LinkLabel

    ''' <summary>
    ''' Holds the name dialog only while ShowNameForm has it open; that method's Finally block
    ''' detaches NameChange from it and disposes it.
    ''' </summary>
    Dim FullName As ContactName

    ''' <summary>
    ''' Splits on single spaces. One part returns the input unchanged, two parts return both unless
    ''' the second is longer than four characters, and three or more keep only the first two. For
    ''' example "AB1 23456" gives "AB1". Consecutive spaces produce empty parts, which count towards
    ''' the length.
    ''' </summary>
    Private Function ParsePostcode(ByVal str As String) As String
        If String.IsNullOrEmpty(str) Then Return ""
        Dim sP() As String
        sP = str.Split(" ")
        Select Case sP.Length
            Case 1
                Return str
            Case 2
                If sP(1).Length > 4 Then Return sP(0)
                Return sP(0) & " " & sP(1)
            Case Else
                Return sP(0) & " " & sP(1)
        End Select
    End Function

    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDown
        ' Right-clicks are left alone so they never start a drag.
        If e.Button = MouseButtons.Right Then Exit Sub

        Dim obj As New DataObject(DataFormats.CommaSeparatedValue, "0," & sContactId)
        ListBox1.DoDragDrop(obj, DragDropEffects.Copy)
    End Sub

    Private Sub TextBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter, TextBox2.DragEnter, TextBox4.DragEnter, TextBox5.DragEnter, TextBox6.DragEnter, TextBox7.DragEnter, TextBox9.DragEnter, TextBox27.DragEnter
        ' Offers Copy for any drag, whatever it carries; the drop handler decides what is
        ' accepted.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub TextBox_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop, TextBox2.DragDrop, TextBox4.DragDrop, TextBox5.DragDrop, TextBox6.DragDrop, TextBox7.DragDrop, TextBox9.DragDrop, TextBox27.DragDrop
        Dim obj As DataObject
        obj = e.Data

        Try
            Dim se() As String
            If obj.GetDataPresent(DataFormats.CommaSeparatedValue) Then
                se = obj.GetData(DataFormats.CommaSeparatedValue).split(",")

                ' Only code "7" fills a text box; any other CSV payload leaves the handler before
                ' EndEdit, so nothing is committed.
                If se(0) <> "7" Then Exit Sub

                sender.text = se(1)
            ElseIf obj.GetDataPresent(DataFormats.Text) Then
                sender.text = obj.GetData(DataFormats.Text)
            End If

            ' Focusing the text box and then moving focus away lets its data binding commit the
            ' dropped text to the row under WinForms' default validation-driven update.
            sender.focus
            LinkLabel1.Focus

            If sender Is Me.TextBox1 Then
                ' An empty or whitespace-only name changes none of the name fields.
                If sender.text.ToString().Trim() = "" Then Exit Sub

                ' The first word becomes FirstName and the last word LastName; middle words are
                ' dropped. For example "anne marie smith" gives "anne" and "smith", each passed
                ' through UpperFirst. A single word leaves LastName as it was, and DisplayName is
                ' rebuilt from whatever LastName holds.
                Dim sP As String() = sender.text.ToString().Trim().Split(" ")
                BindingSource1.Current("FirstName") = CType(RSObjectModel.Application.Factory, Factory).UpperFirst(sP(0).Trim())
                If (sP.Length > 1) Then BindingSource1.Current("LastName") = RSObjectModel.Application.Factory.UpperFirst(sP(sP.Length - 1).Trim())
                BindingSource1.Current("DisplayName") = BindingSource1.Current("FirstName").ToString() & " " & BindingSource1.Current("LastName").ToString()
            End If

            BindingSource1.EndEdit()

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    Protected Sub OnNameEntered(ByVal sName As String, ByVal sRef As String)
    End Sub

    Private Sub RemoveHandlers()
        ' Removing a handler that was never attached does nothing, so every listed handler can be
        ' cleared from every item regardless of which picker last used the menu.
        For Each item As MenuItem In Me.ContextMenu1.MenuItems
            RemoveHandler item.Click, AddressOf Langs_Click
            RemoveHandler item.Click, AddressOf Email_Select
            RemoveHandler item.Click, AddressOf Users3_Click
            RemoveHandler item.Click, AddressOf Discp_Click
            RemoveHandler item.Click, AddressOf RemoveAltContact
            RemoveHandler item.Click, AddressOf Users4_Click
            RemoveHandler item.Click, AddressOf Users6_Click
            RemoveHandler item.Click, AddressOf Users5_Click
            RemoveHandler item.Click, AddressOf Segments_Click
            RemoveHandler item.Click, AddressOf Company_Select
        Next
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' InputBox returns an empty string on Cancel, so Cancel, non-integer text and negative
        ' numbers all exit without touching the row.
        Dim sCount = InputBox("Enter a count of stars - any numeric value from zero upwards", "Star Rating", "")
        Dim iCount As Integer
        If String.IsNullOrEmpty(sCount) Then Exit Sub
        If Integer.TryParse(sCount, iCount) = False Then Exit Sub
        If iCount < 0 Then Exit Sub
        ' DateStarsSet is written only when the contacts table has that column.
        If Datasource.ContactsTable.Columns.Contains("DateStarsSet") Then BindingSource1.Current("DateStarsSet") = Date.Now
        BindingSource1.Current("StarRating") = iCount
        BindingSource1.EndEdit()
        ShowTreePanel(sContactId)
        ShowStars()
    End Sub

    Private Sub ShowStars()
        ' A null rating is replaced by -1 and committed, so the CInt conversion below never meets
        ' DBNull.
        If CType(BindingSource1.Current, DataRowView).Row.IsNull("StarRating") Then
            BindingSource1.Current("StarRating") = -1
            BindingSource1.EndEdit()
        End If

        Me.Label2.BackColor = Color.Transparent
        Me.Label2.Text = ""

        ' Zero and negative values match no case and leave the label empty. Anything of five or
        ' more shows five stars, so 7 gives "*****".
        Select Case CInt(BindingSource1.Current("StarRating"))
            Case 1
                Me.Label2.Text = "*"
            Case 2
                Me.Label2.Text = "**"
            Case 3
                Me.Label2.Text = "***"
            Case 4
                Me.Label2.Text = "****"
            Case 5, Is > 5
                Me.Label2.Text = "*****"
        End Select
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LinkLabel23_LinkClicked(Me, Nothing)
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the same -1 that ShowStars treats as no rating.
        BindingSource1.Current("StarRating") = -1
        BindingSource1.EndEdit()
        ShowTreePanel(sContactId)
    End Sub


    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        useOutlookDirect = True
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        useOutlookDirect = False
    End Sub

    Private Sub ContextMenu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        ' The menu is rebuilt on every popup, so it is cleared first to keep entries from piling
        ' up. If dvContacts is Nothing, the menu stays empty.
        Me.ContextMenu2.MenuItems.Clear()
        If Not dvContacts Is Nothing Then

            Dim dv As New DataView(RRdata.DiaryData.DiaryTable)
            ' Keeps diary items of type 3 or 4 for this contact dated today or later; today is
            ' written as yyyy-MM-dd. The resulting menu items only display dates and have no click
            ' handlers.
            dv.RowFilter = String.Format("(Type = 4 OR Type = 3) AND ContactId = '{0}' AND ItemDate >= '{1}'", sContactId, Now.Date.ToString("yyyy-MM-dd"))
            Dim count As Integer = dv.Count

            If count = 0 Then
                Me.ContextMenu2.MenuItems.Add("There are no Call Backs for this contact")
            Else
                Me.ContextMenu2.MenuItems.Add("Future Call Backs are set for the following dates:" & vbCrLf)
                For Each drrowview As DataRowView In dv
                    Me.ContextMenu2.MenuItems.Add(CDate(drrowview("ItemDate")).ToString("dd MMM yy"))
                Next
            End If
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim tel As New EditTels(sContactId, drContact("FirstName").ToString(), drContact("LastName").ToString(), drContact("Type").ToString())
        tel.ShowDialog()
        ' Dispose is called explicitly because a form shown with ShowDialog is not disposed when
        ' it closes.
        tel.Dispose()
        BindingSource1.EndEdit()
    End Sub

    Private Sub Langs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Users3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(TextBox11.Text) Then
        End If
        ' sender.index is the clicked item's position within its parent menu, so this relies on
        ' sender being one of ContextMenu1's items.
        TextBox11.Text = ContextMenu1.MenuItems.Item(sender.index).Text
        BindingSource1.Current("ContactSource") = ContextMenu1.MenuItems.Item(sender.index).Text
        BindingSource1.EndEdit()
        Me.TextBox11.BackColor = SystemColors.Window

        For Each item As MenuItem In Me.ContextMenu1.MenuItems
            ' Detaching after the pick stops later uses of the shared menu from writing
            ' ContactSource again.
            RemoveHandler item.Click, AddressOf Users3_Click
        Next
    End Sub

    Public Function ShowNameForm() As Boolean
        Try
            Panel1.Focus()
            If bAlreadySetup = False Then Return False
            ' Pending edits are committed before the name dialog loads the contact, so the dialog
            ' sees current values.
            BindingSource1.EndEdit()
            dvContacts.EndEdit()

            FullName = RSObjectModel.Application.Factory.GetContactName(sContactId)
            AddHandler FullName.NameChanged, New ContactName.NameChangedEventHandler(AddressOf NameChange)
            ' Cancel returns False without calling SetAddress, but the Finally block still
            ' detaches the handler and disposes the dialog.
            If FullName.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return False
            SetAddress()
            Return True

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        Finally
            If Not FullName Is Nothing Then
                ' A freshly built delegate removes the attached one because delegates compare
                ' equal by target and method.
                RemoveHandler FullName.NameChanged, New ContactName.NameChangedEventHandler(AddressOf NameChange)
                FullName.Dispose()
            End If
        End Try
        ' Reached only after an exception has been reported.
        Return False
    End Function

    Private Sub Discp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Records the picked text as Discipline, then passes the same text to
            ' Datasource.DisciplineChanged and detaches itself from the menu.
            BindingSource1.Current("Discipline") = ContextMenu1.MenuItems.Item(sender.index).Text
            BindingSource1.EndEdit()
            Datasource.DisciplineChanged(sContactId, ContextMenu1.MenuItems.Item(sender.index).Text)
            Me.TextBox8.BackColor = SystemColors.Window

            For Each item As MenuItem In Me.ContextMenu1.MenuItems
                RemoveHandler item.Click, AddressOf Discp_Click
            Next
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    Private Sub Discp_Clear(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing goes through the same DisciplineChanged call with an empty string.
        BindingSource1.Current("Discipline") = ""
        BindingSource1.EndEdit()
        Datasource.DisciplineChanged(sContactId, "")
    End Sub

    Private Sub LinkLabel40_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel40.LinkClicked
        ' The lead dialog is given the contact id, display name and company before being shown
        ' modally, and is disposed once it closes.
        Dim lc As New LeadsCapture(sContactId, drContact("DisplayName").ToString())
        lc.LeadCompany(drContact("Company").ToString())
        lc.LeadClient(drContact("DisplayName").ToString(), sContactId)

        lc.ShowDialog()
        lc.Dispose()
    End Sub

    Private Sub TextBox15_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox15.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub TextBox15_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox15.DragDrop
        Dim obj As DataObject
        obj = e.Data
        Dim se() As String

        If obj.GetDataPresent(DataFormats.CommaSeparatedValue) = True Then
            se = obj.GetData(DataFormats.CommaSeparatedValue).split(",")

            ' Only code "0" drags that name a different contact are accepted; text drops are
            ' ignored. The other contact's display name fills both TextBox15 and AltContact, and
            ' its id goes to AltContactId.
            If se(0) = "0" AndAlso se(1) <> sContactId Then  ' Only Accept Contacts that are not main contact
                Dim dr As DataRow = Datasource.FindContact(se(1))
                TextBox15.Text = dr("DisplayName").ToString
                BindingSource1.Current("AltContact") = dr("DisplayName").ToString
                BindingSource1.Current("AltContactId") = se(1)
                dvContacts.EndEdit()
            End If
        End If
    End Sub

    Private Sub Panel1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox3.DragEnter, Panel1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub Panel1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox3.DragDrop, Panel1.DragDrop
        Dim d As DataObject = e.Data
        ' A click on the panel starts a drag that Mono drops back at once without its data; like
        ' the contact's own id that the drag carries elsewhere, it changes nothing.
        If d Is Nothing Then Exit Sub
        Dim se() As String
        ' Only the first seven names, Address1 to Country, are copied by the loop below; WorkTel,
        ' Fax, DirectTel and Email are not read by it.
        Dim addrs() As String = {"Address1", "Address2", "Address3", "City", "County", "PostCode", "Country", "WorkTel", "Fax", "DirectTel", "Email"}

        Try
            If d.GetDataPresent(DataFormats.CommaSeparatedValue) = True Then
                se = d.GetData(DataFormats.CommaSeparatedValue).split(",")
                Select Case (se(0))
                    Case "0"
                        ' Code "0" hands the dropped contact id to MergeContact.
                        MergeContact(se(1))
                    Case "1"
                        If MessageBox.Show(String.Format("Do you want to add {0} to the vacancy shortlist?", drContact("DisplayName")), "Add to Shortlist", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                        ' After confirmation this only constructs AddToShortlist with the contact
                        ' id and the dropped id; no further call is made on it here.
                        Dim sl As New AddToShortlist(sContactId, se(1))
                    Case "7"
                        sender.text = se(1)
                    Case "9"

                        ' User wants to update the client's address from the company
                        If BindingSource1.Current("Descriptor") = RRModule.Clients Then
                            If MessageBox.Show("Do you want to update the Client's Address from the Company ?", "Change Company", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                ' The dropped id is used as a company id to fetch that company's
                                ' Main address row, with apostrophes doubled for the SQL literal.
                                ' The copy happens only if at least one row comes back.
                                Dim dt As DataTable = RRdata.DataServer.SQLQuery(String.Format("Select * From Addresses where ContactId = '{0}' AND Department = 'Main'", se(1).Replace("'", "''")))

                                If (Not dt Is Nothing) AndAlso (dt.Rows.Count > 0) Then
                                    For addr As Integer = 0 To 6
                                        BindingSource1.Current(addrs(addr)) = dt.Rows(0)(addrs(addr))
                                    Next

                                    BindingSource1.EndEdit()
                                    SetAddress()
                                End If

                            End If
                        End If

                        ' The previous company name is kept for the log entry written after the
                        ' move.
                        Dim sOldCompany As String = BindingSource1.Current("Company").ToString

                        ' Whether or not the address was copied, the contact is moved to the
                        ' dropped company: name, id, phone template, work phone and sector all
                        ' come from the Companies record.
                        TextBox3.Text = RRdata.DataServer.GetItem("Companies", se(1), "CompanyName").Trim
                        BindingSource1.Current("Company") = TextBox3.Text
                        BindingSource1.Current("CompanyId") = se(1)
                        BindingSource1.Current("TelTemplate") = RRdata.DataServer.GetItem("Companies", se(1), "TelNo")
                        ' WorkTel stores the template with spaces removed, while TextBox4 shows
                        ' the template as it is.
                        BindingSource1.Current("WorkTel") = RemoveSpaces(BindingSource1.Current("TelTemplate"))
                        TextBox4.Text = BindingSource1.Current("TelTemplate")
                        BindingSource1.Current("Sector") = RRdata.DataServer.GetItem("Companies", se(1), "Sector")
                        BindingSource1.EndEdit()

                        ShowTreePanel(sContactId)
                        Datasource.CreateLog(0, sContactId, "Moved company to " & BindingSource1.Current("Company").ToString & " from " & sOldCompany, "", 1, Date.Now, "")
                End Select
            ElseIf d.GetDataPresent(DataFormats.Text) = True Then
                sender.text = d.GetData(DataFormats.Text)
            End If
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

End Class
