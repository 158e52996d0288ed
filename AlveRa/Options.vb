' Runs an options form that loads shared application settings into its controls, lets the user
' change them, and writes them back when Button1 is pressed. Options_Load refreshes the shared
' Settings object, fills the controls, and for administrators reads the web vacancies service row
' (ServiceType 5) from the Services table, keeping its key in vacanciesService. Button1_Click
' copies the controls back into Settings, creating or updating that service row when its text
' boxes were edited, then saves and closes the form. Other handlers fill the sector box from a
' context menu, locate and parse a Lotus Notes ini file for mail server and mail file values, and
' pick a signature folder.
Imports WinFormHtmlEditor
Imports RSObjectModel
Imports CVXtractorService
Public Class Options
    Private ds As DataSet
    Private dvSettings As DataView
    Private Settings As Settings
    Private ContextMenu1 As New System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' Key (first column) of the ServiceType 5 row found at load. It stays Nothing when no such row
    ''' exists or the user is not an administrator, and Button1_Click then adds a new row.
    ''' </summary>
    Dim vacanciesService As String = Nothing

    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Settings = Application.Settings
            ' Refreshed before any control is filled, so the form shows current values and not
            ' ones cached earlier.
            Settings.RefreshSettings()

            TextBox1.Text = Settings.CompanyName
            TextBox2.Text = Settings.CompanyShortForm
            CheckBox2.Checked = Settings.CallBackReminders
            ComboBox1.Text = Settings.ReminderTime.ToString
            CheckBox1.Checked = Settings.QueryOnClose
            CheckBox4.Checked = Settings.InterviewsToOutlook
            CheckBox6.Checked = Settings.AddCallBacksToOutlook
            ' CheckedListBox1 positions are fixed to settings by index; index 7 is neither loaded
            ' here nor saved in Button1_Click, so reordering the list items would silently map
            ' checks to the wrong settings.
            CheckedListBox1.SetItemChecked(0, Settings.AllowEditCV)
            CheckedListBox1.SetItemChecked(1, Settings.AllowAddSkills)
            CheckedListBox1.SetItemChecked(2, Settings.SectorMenuOnly)
            CheckedListBox1.SetItemChecked(3, Settings.CompanyCustomData)
            CheckedListBox1.SetItemChecked(4, Settings.CandidateCustomData)
            CheckedListBox1.SetItemChecked(5, Settings.VacancyCustomData)
            CheckedListBox1.SetItemChecked(6, Settings.EnablePrimarySkills)
            CheckedListBox1.SetItemChecked(8, Settings.MustHaveNewsletter)
            CheckedListBox1.SetItemChecked(9, Settings.ApplyEmailDaysRule)
            CheckedListBox1.SetItemChecked(10, Settings.MandatoryEmailAddress)
            CheckedListBox1.SetItemChecked(11, Settings.SetCallBacks)
            TextBox5.Text = Settings.MySector
            CheckBox3.Checked = Settings.ShowAvailability
            CheckBox5.Checked = Settings.ShowCandidatesInCompany
            ' Only administrators can edit the three group boxes. The postcode account and licence
            ' are shown only when the service is on, so for other users those boxes start empty.
            If Application.Settings.IsAdministrator = True Then
                GroupBox1.Enabled = True
                GroupBox3.Enabled = True
                GroupBox5.Enabled = True
                If Settings.PostcodeService = True Then
                    TextBox3.Text = Settings.PostcodeServiceAccount
                    TextBox4.Text = Settings.PostcodeServiceLicense
                End If
            Else
                GroupBox1.Enabled = False
                GroupBox3.Enabled = False
                GroupBox5.Enabled = False
            End If

            If Application.Settings.IsAdministrator() = True Then
                TextBox10.ReadOnly = False
                TextBox9.ReadOnly = False
                Dim webVacs As DataView
                webVacs = New DataView(CustomTables.Tables("Services"))
                webVacs.RowFilter = "ServiceType = 5"
                ' When several rows have ServiceType 5, only the first in the view's order is
                ' used.
                If webVacs.Count <> 0 Then
                    ' The first column is later passed to Rows.Find, so it serves as the Services
                    ' table's primary key.
                    vacanciesService = CStr(webVacs(0)(0))
                    TextBox10.Text = webVacs(0)("ConnectionString").ToString
                    TextBox9.Text = webVacs(0)("Password").ToString
                End If
                webVacs.Dispose()
                ' Cleared after filling so that Modified only reflects typing by the user;
                ' Button1_Click relies on this to decide whether to touch the Services row.
                TextBox10.Modified = False
                TextBox9.Modified = False
            End If
            TextBox11.Text = RSObjectModel.Application.Settings.SignaturePath

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            ' Company details and the CheckedListBox1 flags are written only for administrators;
            ' everyone else saves only the check boxes, reminder time, postcode and service fields
            ' below.
            If Application.Settings.IsAdministrator Then

                Settings.CompanyName = (TextBox1.Text)
                Settings.CompanyShortForm = TextBox2.Text
                ' SearchEngine is set to "WDS" on every administrator save, whatever it was
                ' before.
                Settings.SearchEngine = "WDS"
                ' Reset first so that an unchecked item 0 leaves AllowEditCV False.
                Settings.AllowEditCV = False
                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(0)) Then
                    Settings.AllowEditCV = True
                End If
                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(1)) Then
                    Settings.AllowAddSkills = True
                Else
                    Settings.AllowAddSkills = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(2)) Then
                    Settings.SectorMenuOnly = True
                Else
                    Settings.SectorMenuOnly = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(3)) Then
                    Settings.CompanyCustomData = True
                Else
                    Settings.CompanyCustomData = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(4)) Then
                    Settings.CandidateCustomData = True
                Else
                    Settings.CandidateCustomData = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(5)) Then
                    Settings.VacancyCustomData = True
                Else
                    Settings.VacancyCustomData = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(6)) Then
                    Settings.EnablePrimarySkills = True
                Else
                    Settings.EnablePrimarySkills = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(8)) Then
                    Settings.MustHaveNewsletter = True
                Else
                    Settings.MustHaveNewsletter = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(9)) Then
                    Settings.ApplyEmailDaysRule = True
                Else
                    Settings.ApplyEmailDaysRule = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(10)) Then
                    Settings.MandatoryEmailAddress = True
                Else
                    Settings.MandatoryEmailAddress = False
                End If

                If CheckedListBox1.CheckedItems.Contains(CheckedListBox1.Items(11)) Then
                    Settings.SetCallBacks = True
                Else
                    Settings.SetCallBacks = False
                End If
            End If

            Settings.AddCallBacksToOutlook = CheckBox6.Checked
            Settings.InterviewsToOutlook = CheckBox4.Checked
            Settings.ShowAvailability = CheckBox3.Checked
            Settings.QueryOnClose = CheckBox1.Checked
            Settings.CallBackReminders = CheckBox2.Checked
            ' ComboBox1.Text is assigned as typed; any conversion to the ReminderTime type happens
            ' on assignment.
            Settings.ReminderTime = ComboBox1.Text
            Settings.ShowCandidatesInCompany = CheckBox5.Checked

            ' The postcode service counts as on only when both account and licence are non-blank
            ' after trimming; if either is blank, both are cleared and the service is turned off.
            If TextBox3.Text.Trim <> "" And TextBox4.Text.Trim <> "" Then
                Settings.PostcodeService = True
                Settings.PostcodeServiceAccount = TextBox3.Text.Trim
                Settings.PostcodeServiceLicense = TextBox4.Text.Trim
            Else
                Settings.PostcodeService = False
                Settings.PostcodeServiceAccount = ""
                Settings.PostcodeServiceLicense = ""
            End If

            ' Runs only if either service text box was edited since load.
            If TextBox10.Modified = True Or TextBox9.Modified = True Then
                Dim webVacs As DataRow
                webVacs = Nothing
                If Not vacanciesService Is Nothing Then
                    webVacs = CustomTables.Tables("Services").Rows.Find(vacanciesService)
                End If
                ' A new row is built when no key was loaded or the key no longer finds a row. It
                ' gets a fresh key from GetStringKey, ServiceType 5 (the value Options_Load
                ' filters on) and a fixed name, then is added before the connection string and
                ' password are set.
                If (vacanciesService Is Nothing) Or (webVacs Is Nothing) Then
                    webVacs = CustomTables.Tables("Services").NewRow
                    webVacs(0) = (Application.Factory.GetStringKey())
                    webVacs("ServiceType") = 5
                    webVacs("ServiceName") = "Web Service1"
                    webVacs.EndEdit()
                    CustomTables.Tables("Services").Rows.Add(webVacs)
                End If
                webVacs("ConnectionString") = TextBox10.Text
                webVacs("Password") = TextBox9.Text
                webVacs.EndEdit()
            End If

            ' Settings are saved first, then the pending changes of dsDataSet1 are handed to
            ' DataSave. AcceptChanges comes last so those same changes are not sent again on a
            ' later save.
            Settings.SaveChanges()
            DataSave.SaveData(dsDataSet1.GetChanges)
            DataSave.MenusUpdated()
            dsDataSet1.AcceptChanges()

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The form closes whether the save succeeded or failed.
            Me.Close()

        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the menu again on each click from the Sectors table, sorted by name, and shows it at
    ''' offset (10,10) inside TextBox5. Every item shares the Users2_Click handler.
    ''' </summary>
    Private Sub ButtonWithStyle10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonWithStyle10.Click
        Try
            ContextMenu1.MenuItems.Clear()
            Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables("Sectors"))
            dv.Sort = "Sector ASC"
            For Each drv As DataRowView In dv
                ContextMenu1.MenuItems.Add(drv("Sector"), AddressOf Users2_Click)
            Next
            ContextMenu1.Show(TextBox5, New Point(10, 10))
        Catch ex As Exception
            MessageBox.Show("DalroNor " + ex.ToString)
        End Try
    End Sub

    Private Sub Users2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The clicked item's own index picks its text from ContextMenu1. The sector goes
            ' straight into the Settings object instead of waiting for Button1.
            TextBox5.Text = ContextMenu1.MenuItems(sender.index).Text
            Settings.MySector = TextBox5.Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enables the Lotus server, mail file and browse controls only while RadioButton2 is checked.
    ''' The handler is detached from RadioButton1 while it runs and re-attached in Finally. Nothing
    ''' is searched if both the server and mail file boxes already hold text. Otherwise the ini file
    ''' is located automatically, or the user is offered the browse dialog.
    ''' </summary>
    Private Sub RadioButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RemoveHandler RadioButton1.CheckedChanged, AddressOf RadioButtons_CheckedChanged
            TextBox6.Enabled = RadioButton2.Checked
            TextBox7.Enabled = RadioButton2.Checked
            TextBox8.Enabled = RadioButton2.Checked
            Button3.Enabled = RadioButton2.Checked
            If RadioButton2.Checked = True Then
                'find values
                'prog files folder then ibm\lotus\notes\notes.ini or lotus\notes\notes.ini
                If TextBox6.TextLength > 0 And TextBox7.TextLength > 0 Then Exit Sub
                Dim x As String
                x = LotusIniFile()
                If Not x Is Nothing Then
                    GetLotusDetails(x)
                Else
                    Dim R As DialogResult
                    R = MessageBox.Show("Lotus details file not found - do you want to browse for it ?", "Lotus Configuration File", MessageBoxButtons.YesNo)
                    If R = System.Windows.Forms.DialogResult.No Then Exit Sub
                    Button3.PerformClick()
                End If
            End If
        Catch ex As Exception
        Finally
            AddHandler RadioButton1.CheckedChanged, AddressOf RadioButtons_CheckedChanged
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first notes.ini that exists, or Nothing. Search order: programFolder with each
    ''' Notes1 entry, then on XP the Local Settings and Application Data profile folders, then
    ''' C:\Lotus\Notes, then on Vista the AppData folder. programFolder is joined without a
    ''' separator, so it must end in a backslash. For example "C:\Program Files\" gives "C:\Program
    ''' Files\IBM\Lotus\Notes\notes.ini" first.
    ''' </summary>
    Private Function LotusIniFile() As String
        Dim Notes1() As String = {"IBM\Lotus\Notes\", "Lotus\Notes\"}
        Dim Notes As String() = {"IBM\Notes\", "Lotus\Notes\"}

        Try
            Dim sPath As String
            ' Notes1 is used only under programFolder; the profile searches use Notes, whose first
            ' entry differs.
            For Each cpath As String In Notes1
                sPath = programFolder + cpath + "notes.ini"
                If System.IO.File.Exists(sPath) Then Return (sPath)
            Next
            If My.Computer.Info.OSFullName.Contains("XP") Then
                For Each cpath As String In Notes
                    sPath = "C:\Documents and Settings\" + Environment.UserName + "\Local Settings\Application Data\" + cpath + "notes.ini"
                    If System.IO.File.Exists(sPath) Then Return (sPath)
                Next
            End If
            If My.Computer.Info.OSFullName.Contains("XP") Then
                For Each cpath As String In Notes
                    sPath = "C:\Documents and Settings\" + Environment.UserName + "\Application Data\" + cpath + "notes.ini"
                    If System.IO.File.Exists(sPath) Then Return (sPath)
                Next
            End If
            sPath = "C:\Lotus\Notes\notes.ini"
            If System.IO.File.Exists(sPath) Then Return (sPath)
            If My.Computer.Info.OSFullName.Contains("Vista") Then
                For Each cpath As String In Notes
                    sPath = "C:\Users\" + Environment.UserName + "\AppData\" + cpath + "notes.ini"
                    If System.IO.File.Exists(sPath) Then Return (sPath)
                Next
            End If

        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Scans every line. The text after the first "=" of a MailFile line goes to TextBox7, and of a
    ''' MailServer line to TextBox6. For "MailServer=CN=Srv/O=Org" the first "=" is at index 10, so
    ''' TextBox6 gets "CN=Srv/O=Org". A later matching line overwrites an earlier one. A line with
    ''' no "=" gives IndexOf -1, so the whole line is used.
    ''' </summary>
    Private Sub GetLotusDetails(ByVal filename As String)
        Try
            Dim count As Integer
            Using MyReader As New System.IO.StreamReader(filename)

                Dim str As String
                While MyReader.Peek() >= 0
                    str = MyReader.ReadLine()
                    ' StartsWith is case-sensitive, so "mailfile=" lines are not matched.
                    If str.StartsWith("MailFile") Then
                        count = str.IndexOf("=")
                        TextBox7.Text = (str.Substring(count + 1))
                    ElseIf str.StartsWith("MailServer") Then
                        count = str.IndexOf("=")
                        TextBox6.Text = (str.Substring(count + 1))
                    End If

                End While
                MyReader.Close()
                MyReader.Dispose()
            End Using

        Catch ex As Exception
            MessageBox.Show("Cannot read Lotus ini file " + ex.ToString)
        End Try
    End Sub

    Private Sub ButtonWithStyle1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWithStyle1.Click
        ' Default Outlook signature folders for XP and later systems; {0} is filled with the
        ' current Windows user name.
        Dim sig As String = "C:\Documents and Settings\{0}\Application Data\Microsoft\Signatures"
        Dim sig7 As String = "C:\Users\{0}\AppData\Roaming\Microsoft\Signatures"
        Dim u As String
        u = Environment.UserName
        Try
            If My.Computer.Info.OSFullName.ToLower.Contains("xp") Then
                FolderBrowserDialog1.RootFolder = CInt(String.Format(sig, u))
            Else
                FolderBrowserDialog1.SelectedPath = String.Format(sig7, u)
            End If

            FolderBrowserDialog1.ShowDialog()

            ' Settings.SignaturePath and ConfigObject.SignatureFolder keep a trailing backslash,
            ' while TextBox11 shows the path without it.
            Application.Settings.SignaturePath = FolderBrowserDialog1.SelectedPath & "\"
            TextBox11.Text = FolderBrowserDialog1.SelectedPath
            FolderBrowserDialog1.Dispose()
            ConfigObject.SignatureFolder = TextBox11.Text + "\"

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            OpenFileDialog1.Filter = "ini files (*.ini)|*.ini|All files (*.*)|*.*"
            OpenFileDialog1.InitialDirectory = programFolder
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The filter also offers all files, so non-.ini picks are rejected here without
                ' any message.
                If System.IO.Path.GetExtension(OpenFileDialog1.FileName).ToLower <> ".ini" Then Exit Sub
                GetLotusDetails(OpenFileDialog1.FileName)
            End If

        Catch ex As Exception

        Finally
            OpenFileDialog1.Dispose()
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' Clears the sector both on screen and in the shared Settings object at once.
            TextBox5.Clear()
            Settings.MySector = ""

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Opens the Signatures form modally and disposes it once it closes.
        Dim f As New Signatures
        f.ShowDialog()
        f.Dispose()

    End Sub
End Class
