Imports System.Collections.ObjectModel
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.IO.Path
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.RemotingConfiguration
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports System.Deployment.Application

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Shared FormObj As Form1  'make global for Export macros

    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton

#Region " Special Keys Handling "

    Public MVC2 As TabController 'handles display of all list entries

    Private IDEStyle As IDERenderer
    Private silverStyle As SilverRenderer

#End Region

#Region " Diary Entries "

    Private Sub OnSetReminder(ByVal sender As Object, ByRef e As RSObjectModel.RSItemArgs)
        'code to add or update reminder displayed on Desktop
        Dim rows As New DataView(RRdata.DiaryData.DiaryTable, "", "", DataViewRowState.CurrentRows)
        rows.RowFilter = String.Format("Type = 9 AND ContactId = '{0}'", e.ItemId)
        'so there eoither is not an entry , or there is one - just change it
        If rows.Count > 0 Then
            'just change time as it is already set
            rows.Item(0).Item("ItemDate") = Date.Now
            rows.Item(0).Item("Reminder") = Date.Now
            rows.Item(0).EndEdit()
            rows.Dispose()
        Else
            'ok - add it
            Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
            newrow("Type") = 9  'never needs to sync but use this to delete when reminder is clicked
            newrow("Subject") = e.ItemName
            newrow("ContactId") = e.ItemId
            newrow("Icon") = e.Descriptor
            newrow("Username") = RRdata.sLogInName
            newrow("UserId") = RRdata.userId
            newrow("ItemDate") = Date.Now
            newrow("Reminder") = Date.Now
            newrow.EndEdit()
            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
            OnDiaryUpdate() 'update display - delay to show all the entries in scheduled before redrawing
        End If

    End Sub

    Private Sub Reminders_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'on click activate the new tab and show the scheduled reminder
        If sender.tag = "" Then
            'special case to clear all
            For Each mi As ToolStripItem In ToolStripDropDownButton3.DropDownItems
                Dim reminderRow As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find((mi).Tag)
                If Not reminderRow Is Nothing AndAlso reminderRow.RowState <> DataRowState.Deleted Then
                    reminderRow.Item("Reminder") = DBNull.Value
                    reminderRow.EndEdit()
                    'if created by the user then just delete - if a scheduled/designated activity then leave
                    If reminderRow.Item("Type") = 9 Then reminderRow.Delete()
                End If
            Next
            ToolStripDropDownButton3.DropDownItems.Clear()
            Exit Sub
        End If

        '1.5.8
        Dim row As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(sender.tag)
        'dont forget id is Integer now
        If Not row Is Nothing AndAlso row.RowState <> DataRowState.Deleted Then  '2.1.8 - just in case hasnt been removed from list and this is triggered
            row.Item("Reminder") = DBNull.Value
            row.EndEdit()
            Dim Id As String = row("ContactId").ToString
            Select Case CInt(row.Item("Type"))
                Case 0 '11.5.7 ''''''"Diary"  ' Notes
                    Dim r As New Reminder(row)
                    r.ShowDialog()
                    r.Dispose()
                Case 3, 4 '''''"CV Applications - can only be post adverts for applicants"
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(row("Subject")), Id, GetDescriptor(Id))
                    row.Delete()
                Case 8, 9 '''''"eCampaigns - can only be to clients for CRM"
                    Dim ThisEntity As Object = RRdata.DisplayForms.ShowForm(GetType(Contact2), row("Subject").ToString, Id, GetDescriptor(Id))
                    row.Delete()

                Case Else
                    Exit Select
            End Select
            ToolStripDropDownButton3.DropDownItems.Remove(sender)
            If ToolStripDropDownButton3.DropDownItems.Count = 1 Then 'remove Clear button too
                If ToolStripDropDownButton3.DropDownItems(0).Text.StartsWith("Clear") Then ToolStripDropDownButton3.DropDownItems.RemoveAt(0)
            End If
        End If
    End Sub

    Private Function GetDescriptor(ByVal Id As String) As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            Return CInt(RRdata.DataServer.GetItem("Contacts", Id, "Descriptor"))  '1.7.4 now a parameter
        Catch ex As Exception
            Return 1  'candidate
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

#End Region

#Region "Code to handle Instant Messaging"

    Private Sub OnDeleteItem(ByVal sender As Object, ByRef e As RSObjectModel.RSItemArgs)
        'Names come from other users
        RSObjectModel.Application.ShowStatus(Me, e.ItemName & " deleted")

        'notifies form to delete item from respective list if open
        Try
            Dim item As ViewedItem
            For Each item In RRdata.alContacts
                If e.ItemId = item.ItemRef Then
                    RRdata.alContacts.Remove(item)
                    Exit For
                End If
            Next
        Catch
        End Try
    End Sub

#End Region

#Region "Actions!"

#Region "Search Contacts"


#End Region


    Private Sub ShowStatus(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        ToolStripStatusLabel1.Text = e.Data
    End Sub

    Private Sub UIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        If e.Data.StartsWith("Of") Then
            ToolStripManager.RenderMode = ToolStripManagerRenderMode.Professional
            MenuStrip1.RenderMode = ToolStripRenderMode.Professional
            TabbedGroups1.Style = CType(3, VisualStyle)
            TabbedGroups1.OfficeStyleNormal = CType(4, OfficeStyle)
        ElseIf e.Data.StartsWith("ID") Then
            MenuStrip1.Renderer = New ToolStripProfessionalRenderer(IDEStyle)
            ToolStripManager.Renderer = New ToolStripProfessionalRenderer(IDEStyle)
            TabbedGroups1.Style = CType(2, VisualStyle)
            TabbedGroups1.IDE2005StyleNormal = CType(2, IDE2005Style)
        ElseIf e.Data.StartsWith("Silv") Then
            ToolStripManager.Renderer = New ToolStripProfessionalRenderer(silverStyle)
            MenuStrip1.Renderer = New ToolStripProfessionalRenderer(silverStyle)
            TabbedGroups1.Style = CType(4, VisualStyle)
        ElseIf e.Data.StartsWith("RIS") Then
            'code for RIS tabs
            TabbedGroups1.Style = CType(0, VisualStyle)
        End If

        If Not (e.Data.StartsWith("Of") OrElse e.Data.StartsWith("ID")) Then
            ToolStripManager.Renderer = New ToolStripProfessionalRenderer(silverStyle)
            MenuStrip1.Renderer = New ToolStripProfessionalRenderer(silverStyle)
            ToolStripManager.Renderer = New ToolStripProfessionalRenderer(silverStyle)
        End If
        StatusStrip1.RenderMode = ToolStripRenderMode.System
        ToolStrip1.Invalidate()
        MenuStrip1.Invalidate()

    End Sub

#End Region

#Region " Data Management "
    Private dataService, protocol, channelNo As String

    'open channels etc and pick up data views etc
    Private Function ConnectToServer(ByVal connectionParameters As List(Of String)) As Boolean
        Try
            'Register a channel for this client instance 
            'so that to access a server object hierarchy only 
            'registration of remote object ref classes of form RSDataService.rsx is required
            Dim props As New Collections.Hashtable
            Cursor.Current = Cursors.WaitCursor
            If connectionParameters.Count > 0 Then
                dataService = connectionParameters(1)
                protocol = connectionParameters(2)
                channelNo = ":" + connectionParameters(3)
            Else
                dataService = RRdata.ConfigObject.DataService.Trim
                protocol = RRdata.ConfigObject.Protocol.Trim
                channelNo = ":" + RRdata.ConfigObject.Channel.ToString
            End If
            Dim it As Object = Nothing

            'Change between them by amending Config file 
            Select Case protocol.ToLower
                Case "http"
                    props.Add("clientConnectionLimit", 10) 'not displayed by intellsense
                    'but mentioned in https://msdn.microsoft.com/en-us/library/system.runtime.remoting.channels.http.httpchannel(v=vs.110).aspx
                    it = New HttpChannel(props, New BinaryClientFormatterSinkProvider, New BinaryServerFormatterSinkProvider)
                Case "tcp"
                    it = New TcpChannel(props, New BinaryClientFormatterSinkProvider, New BinaryServerFormatterSinkProvider)
                Case "ipc"
                    it = New TcpChannel(props, New BinaryClientFormatterSinkProvider, New BinaryServerFormatterSinkProvider)
                    props.Add("portName", "Client")
                    props.Add("authorizedGroup", "Everyone")
                    it = New IpcChannel(props, New BinaryClientFormatterSinkProvider, New BinaryServerFormatterSinkProvider)
                    dataService = "Server"
                    channelNo = ""
            End Select
            ChannelServices.RegisterChannel(it, False)

            RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSFunctions1), protocol & "://" & dataService & channelNo & "/RSFunctions1.rem")
            RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSDatasave1), protocol & "://" & dataService & channelNo & "/RSDatasave1.rem")
            RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.RSProperties1), protocol & "://" & dataService & channelNo & "/RSProperties1.rem")
            RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.TalraTo), protocol & "://" & dataService & channelNo & "/TalraTo.rem")
            RemotingConfiguration.RegisterWellKnownClientType(GetType(GarteLix.WDS1), protocol & "://" & dataService & channelNo & "/WDS1.rem")

            'try to create an instance of the remote object
            RRdata.DataServer = New GarteLix.RSFunctions1 'can now be called from Front-End as an object RRData.CV.....    
            RRdata.DataSave = New GarteLix.RSDatasave1
            RRdata.DataProperties = New GarteLix.RSProperties1
            RRdata.DataFiles = New GarteLix.TalraTo
            RRdata.WinSearch = New GarteLix.WDS1
            Return TryServerConnection()
        Catch ex As Net.Sockets.SocketException
            Return False
        Catch ex As Net.WebException
            'error message is handled in LogInform
            Return False
        Catch ex As Exception
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    Private Function TryServerConnection() As Boolean
        Try
            'added on 2/2/9
            RRdata.DataProperties.Ping()
            Return True
        Catch ex As Net.Sockets.SocketException
            'what happens if cant connect
            Return False
        Catch ex As Net.WebException
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    Private Sub UserLogin()

        Try              ''4
            If RRdata.dtUsers.Rows.Count <> 1 Or (RRdata.dtUsers.Rows.Count = 1 And RRdata.dtUsers.Rows(0).Item(1).ToString <> "") Then
                Dim DialogBox As LoginForm1
                DialogBox = New LoginForm1(altBranding) ' show login screen regardless ''23
                DialogBox.ShowDialog()
                If DialogBox.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    RRdata.DataSave.ClientClosed(RRdata.sThisPCName)
                    End
                Else
                    DialogBox.Dispose() 'force garbage collection
                End If
            Else
                RRdata.sLogInName = "Admin"
                RRdata.sShortUser = "Admin"
                RSObjectModel.Application.LoginName = RRdata.sLogInName     'set this too
                RSObjectModel.Application.ShortUser = RRdata.sShortUser     'set this too
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub CreateTeamList()
        Dim sTeamId As String
        '1.7.7 changed to use table data now recorded
        If RRdata.dsDataSet1.Tables.Contains("Teams") AndAlso RRdata.dsDataSet1.Tables("Teams").Rows.Count <> 0 Then
            Dim drRow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)  'get user's record
            If Not drRow Is Nothing Then
                sTeamId = drRow("TeamId").ToString
                If Not String.IsNullOrEmpty(sTeamId) Then
                    For Each dr As DataRow In RRdata.dtUsers.Rows
                        If Not String.IsNullOrEmpty(dr("TeamId").ToString) Then
                            If dr("TeamId").ToString.Equals(sTeamId) Then
                                RRdata.TeamMembers.Add(dr("Username").ToString)
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

#Region "Help"
    Public Sub ShowHelp()
        'v2.2.4.14 
        Try
            MessageBox.Show("Please see web site for tutorial videos")
            System.Diagnostics.Process.Start("msedge.exe", "https://www.tutorials.example/videos.shtml")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OnHelpPageClicked(ByVal item As String) 'need change in structure
    End Sub

    Public Function ReadHelpIndex() As Boolean
        Return False
    End Function


    Private Sub HelpClosed()
        If Not RSObjectModel.Application.ActiveExplorer Is Nothing AndAlso RSObjectModel.Application.ActiveExplorer.Name = "Help" Then ShowForm(4)
    End Sub

#End Region

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        'if some tabs are open theng show close warning
        'check setting for query on close
        If MVC2.TabsCount > 1 Then
            If RRdata.dtSettings.Select().Count(Function(p) p("Id") = 35) > 0 And Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator Then
                MessageBox.Show("Please close all tabs before closing RS as they may require Mandatory fields to be set", "Warning!")
                Exit Sub
            End If
        End If
        'if all tabs are closed then just exit
        ''1.5.7
        If RSObjectModel.Application.Settings.QueryOnClose Then
            If MessageBox.Show("Are you sure you want to close Recruit Studio ?", "Recruit Studio Close Down", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        CloseDown()
        e.Cancel = False
    End Sub
    Private Sub CloseDown()
        Try
            'each must be first part as continues to happen later
            With FormObj.ToolStripProgressBar1
                .Enabled = True
                .Visible = True
                .Minimum = 0
                .Maximum = 6
                .Value = 1
                .Step = 1
            End With
            ToolStripProgressBar1.PerformStep()
            RRdata.DataProperties.Ping() 'keep server alive - can take ages!
            RemoveHandler TabbedGroups1.PageChanged, AddressOf TabbedGroups1_PageChanged

            If RSObjectModel.Application.Settings.QueryOnClose Then
            End If
            'the above should be done first
            Cursor.Current = Cursors.WaitCursor

            'Add Log Out event
            If CType(RSObjectModel.Application.Settings, Settings).RecordLogInLogOut Then
                ToolStripProgressBar1.PerformStep()
                Dim newrow = RRdata.DiaryData.AddJournalEntry(Actions_Enum.User_Event, Priority_Enum.Information)
                newrow("Text") = "User Log Out"
                newrow("EntityId") = RRdata.userId
                newrow("Name") = Environment.MachineName
                newrow.EndEdit()
            End If
            ToolStripProgressBar1.PerformStep()
            MVC2.CloseAll() 'goes through each list and saves any alterations - those that are not blank!
            RSObjectModel.Application.Settings.SaveChanges()
            'Save any changes to the Server or local database 
            ToolStripProgressBar1.PerformStep()
            'save data

            If RRdata.dsDataSet1.HasChanges() Then
                RRdata.DataSave.SaveData(RRdata.dsDataSet1.GetChanges())
            End If

            RRdata.dsDataSet1.AcceptChanges()
            ToolStripProgressBar1.PerformStep()

            Try
                If RRdata.alTempFiles.Count > 0 Then
                    For Each file As String In RRdata.alTempFiles
                        If IO.File.Exists(file) Then IO.File.Delete(file)
                    Next
                End If
            Catch
            End Try

            ToolStripProgressBar1.PerformStep()
            RRdata.DataSave.ClientClosed(RRdata.sThisPCName) 'log that this client was closed

        Catch sx As Net.Sockets.SocketException ''14
            'Communication probably lost to remote server
            MessageBox.Show("Cannot connect to the server - RS will close")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub OnCVsLoaded()
        bCVsInput = True
    End Sub

End Class
