' Shows and edits a contact's photo, gender, secondary user, traffic-light rating, named-list
' membership and recovery history on the contact form. Every handler works on the current contact
' through shared form state: sContactId, drContact or drCandidate, BindingSource1 and the dataset
' ds. Some changes go only into the bound row, while others are written straight to the database
' with RRdata.DataSave.SQLNonQuery. In each SQL or filter string, apostrophes in the contact id
' are doubled so the id stays a valid quoted literal.
Imports Syroot.KnownFolders
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ServiceProcess
Imports System.DirectoryServices.AccountManagement
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports System.Numerics

Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegate signatures for notifications about contact details closing and name changes, plus
    ''' one that carries a postcode for showing a map.
    ''' </summary>
    Public Delegate Sub ContactDetailsClosedEventHandler()
    Public Delegate Sub ContactNameChangedEventHandler()
    Public Delegate Sub ShowMapEventHandler(ByVal postcode As String)

#Region " Photo routines "
    Private Sub LinkLabel35_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel35.LinkClicked
        ShowPhoto()
    End Sub
    Private Sub ShowPhoto()
        ' The filter matches the current contact's rows whose AttachmentType is 45 or 64, and only
        ' the first match is used. Apostrophes are doubled because the id sits inside a quoted
        ' DataTable.Select expression.
        Dim drOK() As DataRow = ds.Tables("Attachments").Select(String.Format("(AttachmentType = 45 OR AttachmentType=64) And Id='{0}'", Replace(sContactId, "'", "''")))

        Try
            Cursor.Current = Cursors.WaitCursor

            If drOK.Length > 0 Then
                ' Type 45 is a stored file copied to a temp path. For 64 or 65, Ref is handed to
                ' LoadAsync, so the image appears after this method returns.
                Select Case CInt(drOK(0)("AttachmentType"))
                    Case 45
                        Dim strTempFile = RRdata.FileServer.ToTempFile(drOK(0)("Ref").ToString)
                        ' Exit Sub inside Try still runs Finally, so the cursor is reset even when
                        ' no temp file is produced.
                        If strTempFile Is Nothing Then Exit Sub
                        ' The temp file is queued for later deletion rather than removed now,
                        ' because the PictureBox reads it from ImageLocation.
                        Datasource.AddToDeleteList(strTempFile)
                        PictureBox1.ImageLocation = strTempFile
                        ' Checking RadioButton3 raises RadioButton_CheckedChanged, which switches
                        ' the box to Zoom.
                        RadioButton3.Checked = True
                    Case 64L, 65L
                        PictureBox1.LoadAsync(drOK(0)("Ref").ToString)
                End Select
            Else
                ' With no matching attachment, any image left from a previous contact is cleared.
                PictureBox1.Image = Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' The event fires for both the button being unchecked and the one being checked, but only the
    ''' checked button's branch changes SizeMode.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton3.CheckedChanged
        If RadioButton1.Checked Then
            PictureBox1.SizeMode = PictureBoxSizeMode.Normal
        End If
        If RadioButton3.Checked Then
            PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        End If
    End Sub

    Private Sub LinkLabel36_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel36.LinkClicked
        ' A Nothing result from BrowsePhoto leaves the current image unchanged.
        Dim cp As New GetContactPhoto(sContactId)
        Dim s As String = cp.BrowsePhoto()
        If s IsNot Nothing Then
            PictureBox1.ImageLocation = s
        End If
    End Sub

    Private Sub LinkLabel37_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel37.LinkClicked
        MenuItem18_Click(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Public entry that reuses the same menu handler as LinkLabel37, so outside callers open star
    ''' entry the same way.
    ''' </summary>
    Public Sub EnterStars()
        MenuItem18_Click(Me, Nothing)
    End Sub
    Private Sub LinkLabel38_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Moving focus and calling EndEdit commit pending edits before the menu is rebuilt. The
        ' menu is then refilled from the nationalities view on every click, with Tag set to 0 on
        ' each item.
        TextBox10.Focus()
        BindingSource1.EndEdit()
        Try
            RemoveHandlers()
            ContextMenu1.MenuItems.Clear()
            Dim dv As DataView = RRdata.menuSource.Nationalities()
            For Each drv As DataRowView In dv
                Dim mi As MenuItem = ContextMenu1.MenuItems.Add(drv("StatusValue").ToString, AddressOf Nationality_Click)
                mi.Tag = 0
            Next
            ContextMenu1.Show(TreeView1, New Point(10, 10))
            dv.Dispose()

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub
    Private Sub Nationality_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The clicked item's caption, read through late binding, becomes the Nationality value.
        ' The handler is then detached from every item before the tree panel is refreshed for the
        ' contact.
        drCandidate("Nationality") = sender.text
        drCandidate.EndEdit()
        For Each mib As MenuItem In ContextMenu1.MenuItems
            RemoveHandler mib.Click, AddressOf Nationality_Click
        Next
        ShowTreePanel(sContactId)
    End Sub
#End Region


    Private Sub Button2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.MouseHover
        ' A red button shows the lookup explanation; any other colour shows the how-to-search
        ' instructions.
        If Button2.BackColor = Color.Red Then
            ToolTip5.SetToolTip(Button2, "Lookup for the company name which sets the internal" + vbCrLf + "reference to the company.")
        Else
            ToolTip5.SetToolTip(Button2, "Enter 2 or more characters of the" + vbCrLf + "company name and click the button." + vbCrLf + "Then select the company.")
        End If
    End Sub

    Private Sub LinkLabel25_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel25.LinkClicked
        ' Modal dialog for the current contact, disposed once it closes.
        Dim MarketRelationship As New MarketMapEdit(sContactId)
        MarketRelationship.ShowDialog()
        MarketRelationship.Dispose()
    End Sub
#Region "Gender"
    ''' <summary>
    ''' One handler serves all three gender buttons. With a Gender column the text is stored in the
    ''' bound row. Otherwise the boolean IsMaleGender is set and also written directly to Contacts.
    ''' For "Other", IsMale keeps its default False, so that path stores False.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        Dim strGender As String = String.Empty

        Dim strsql As String = "update Contacts set IsMaleGender='{0}' where ContactId='{1}'"
        Dim IsMale As Boolean
        If RadioButton4.Checked Then
            IsMale = True
            strGender = "Male"
        ElseIf RadioButton2.Checked Then
            IsMale = False
            strGender = "Female"
        ElseIf RadioButton5.Checked Then
            strGender = "Other"
        End If

        If Datasource.ContactsTable.Columns.Contains("Gender") Then
            BindingSource1.Current("Gender") = strGender

        Else
            BindingSource1.Current("IsMaleGender") = IsMale
            ' IsMale.ToString puts "True" or "False" into the quoted SQL value.
            RRdata.DataSave.SQLNonQuery(String.Format(strsql, IsMale.ToString, Replace(sContactId, "'", "''")))
        End If


    End Sub
#End Region
    Private Sub LinkLabel39_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel39.LinkClicked
        Dim usrex As UsersExplorer = Nothing
        Dim sUser2Start As String
        Try
            ' Users who can neither change usernames nor are managers leave here without any
            ' message.
            If Not DirectCast(RSObjectModel.Application.Settings, Settings).CanChangeUsername AndAlso Not DirectCast(RSObjectModel.Application.Settings, Settings).IsManager Then Exit Sub
            ' The old value is captured before the dialog so the log entry can show both values.
            sUser2Start = TextBox22.Text
            usrex = New UsersExplorer
            ' Cancel disposes the dialog and leaves the field untouched.
            If usrex.ShowDialog = DialogResult.Cancel Then usrex.Dispose() : Exit Sub
            TextBox22.Text = usrex.SelectedUser
            BindingSource1.Current("Username2") = usrex.SelectedUser
            BindingSource1.EndEdit()
            usrex.Dispose()
            ' The log entry is keyed by the current row's first column and records the old user,
            ' the new user and the login name.
            Datasource.CreateLog(WDS2.Core.enumTaskType.LogCreation, BindingSource1.Current(0), "User2 changed from " & sUser2Start & " to " & TextBox22.Text & " by " & RRdata.sLogInName, "", WDS2.Core.enumTaskType.Note, DateTime.Now, "")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
#Region "Star Rating"
    ''' <summary>
    ''' The stored rating maps to one coloured button: 1 makes Button6 red, 2 makes Button4 orange,
    ''' 3 makes Button5 pale green. Null is first stored as 0. A value outside 0–3, for example 5,
    ''' goes to ClearTrafficLights, which turns all buttons silver and writes 0 back into drContact.
    ''' </summary>
    Private Sub SetTrafficLights()
        If drContact.IsNull("StarRating") Then drContact("StarRating") = 0
        Select Case CInt(drContact("StarRating"))
            Case 0
                ClearTrafficLights()
            Case 1
                Button6.BackColor = Color.Red
            Case 2
                Button4.BackColor = Color.Orange
            Case 3
                Button5.BackColor = Color.PaleGreen
            Case Else
                ClearTrafficLights()
        End Select
    End Sub
    ''' <summary>
    ''' Resets the colours and the rating in memory only; nothing is written to the database here.
    ''' </summary>
    Private Sub ClearTrafficLights()
        Button6.BackColor = Color.Silver
        Button4.BackColor = Color.Silver
        Button5.BackColor = Color.Silver
        drContact("StarRating") = 0
    End Sub

    ''' <summary>
    ''' Each rating button clears the lights, sets its own colour and value, then writes the rating
    ''' to Contacts. The order matters because ClearTrafficLights sets the rating to 0, so the new
    ''' value must be assigned afterwards.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        ClearTrafficLights()
        Button6.BackColor = Color.Red
        drContact("StarRating") = 1

        Cursor.Current = Cursors.WaitCursor
        Dim strsql As String = String.Format("Update contacts set StarRating =1 where contactId='{0}'", Replace(sContactId, "'", "''"))
        RRdata.DataSave.SQLNonQuery(strsql)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as Button6, with rating 2.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        ClearTrafficLights()
        Button4.BackColor = Color.Orange
        drContact("StarRating") = 2

        Cursor.Current = Cursors.WaitCursor
        Dim strsql As String = String.Format("Update contacts set StarRating =2 where contactId='{0}'", Replace(sContactId, "'", "''"))
        RRdata.DataSave.SQLNonQuery(strsql)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as Button6, with rating 3.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        ClearTrafficLights()
        Button5.BackColor = Color.PaleGreen
        drContact("StarRating") = 3
        Cursor.Current = Cursors.WaitCursor
        Dim strsql As String = String.Format("Update contacts set StarRating =3 where contactId='{0}'", Replace(sContactId, "'", "''"))
        RRdata.DataSave.SQLNonQuery(strsql)
        Cursor.Current = Cursors.Default

    End Sub
#End Region

    Private Sub MenuItem26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem26.Click
        Dim strsql As String
        ' Collection rows with ItemType 0 for this contact are removed. The statement is built
        ' before the prompt but runs only after Yes.
        strsql = String.Format("Delete From collections Where ItemType=0 AND ObjectId='{0}'", Replace(sContactId, "'", "''"))
        If MessageBox.Show("Are you sure you want to remove this contact from all Named Lists", "Named Lists", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            RRdata.DataSave.SQLNonQuery(strsql)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub MenuItem28_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem28.Click
        Dim dt As DataTable = Nothing

        ' Only administrators may open the recovery utility.
        If Not DirectCast(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
            MessageBox.Show("Your must be an Administrator to run this utility")
            Exit Sub
        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Checks that the RecoveryEvents table exists before querying it, so older databases
            ' get a message instead of a SQL error.
            Dim strsql As String = "select * from information_schema.tables where table_name ='RecoveryEvents'"
            dt = RRdata.DataServer.SQLQuery(strsql)
            If dt.Rows.Count = 0 Then
                MessageBox.Show("You must update your RS database to use the recovery feature")
                ' Exit Sub here still runs Finally, which disposes dt and resets the cursor.
                Exit Sub
            End If
            ' Events are ordered newest first for the Recovery form.
            Dim dt2 As DataTable = RRdata.DataServer.SQLQuery(String.Format("Select * from RecoveryEvents where EntityId='{0}' Order By EventDate DESC ", Replace(sContactId, "'", "''")))
            If dt2.Rows.Count = 0 Then
                MessageBox.Show("There are no backup records for this Contact")
                dt2.Dispose()
                Exit Sub
            End If
            Dim frm As New Recovery(dt2)
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            ' dt is disposed on every path that reached the schema query, including after
            ' exceptions.
            If dt IsNot Nothing Then dt.Dispose()
        End Try
    End Sub


End Class
