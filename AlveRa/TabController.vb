' Ties a tabbed control to the application's Documents and Tabs collections, so that showing a
' document creates a Tab item, adding a Tab builds a page that hosts the document's inspector, and
' selecting or closing pages keeps the application's active tab and document in step. The
' constructor wires every handler, so nothing reacts until an instance exists. Each Tab item and
' its page point at each other through Tab.TabPage and TabPage.Tag. Closing runs two ways:
' CloseTab tears a tab down directly, while CloseTabPage first lets the document's inspector veto
' by document type. Most errors are shown in message boxes instead of being thrown.
Imports Crownwood.DotNetMagic.Controls
Imports RSObjectModel
Imports RSDatasave2
Imports System.Net.Sockets
Imports RRdata
Public Class TabController
    Private WithEvents TabControl As TabControl

    Public Event BrowserClosed()

    ''' <summary>
    ''' The handlers are added to application-wide collections, so each new instance subscribes
    ''' again and a second controller would handle every event twice.
    ''' </summary>
    Public Sub New(ByVal tControl As TabControl)
        TabControl = tControl
        TabControl.ShowClose = True

        AddHandler Documents.OnItemShow, AddressOf ShowDocument
        AddHandler Tabs.OnItemShow, AddressOf ShowTab
        AddHandler Tabs.OnItemClose, AddressOf CloseTab
        AddHandler Tabs.OnItemCollectionAdd, AddressOf TabAdded
        AddHandler Application.OnDelete, AddressOf ItemDelete
        AddHandler TabControl.SelectionChanged, AddressOf TabPageSelected
    End Sub
    ''' <summary>
    ''' Only the first document matching both id and type is handled, and only the first tab showing
    ''' it is closed. If that document has no tab, the method returns without closing anything.
    ''' </summary>
    Private Sub ItemDelete(ByVal source As Object, ByRef e As RSObjectModel.RSItemArgs)
        For Each doc As Document In Documents

            If doc.Id = e.ItemId And doc.RSType = e.ItemType Then

                For Each tab As Tab In Tabs

                    If tab.Document Is doc Then
                        CloseTab(tab, Nothing)
                        Return
                    End If

                Next
                Return

            End If

        Next

    End Sub
    ''' <summary>
    ''' The item is cast to Document, and a failed cast lands in the catch and is shown. The page
    ''' itself is built in TabAdded, which handles the Tabs add event.
    ''' </summary>
    Private Sub ShowDocument(ByVal item As ItemBase, ByVal e As EventArgs)

        Try
            Dim doc As Document = item
            Dim tab As Tab = Tabs.[New](doc.Name, item)

            tab.Document = doc
            tab.Name = doc.Name
            Tabs.Add(tab)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The active document is set before the page exists. The inspector is created once from
    ''' InspectorType and then reused on later calls. The Tag and TabPage links set here are what
    ''' TabPageSelected and CloseTab rely on.
    ''' </summary>
    Private Sub TabAdded(ByVal collection As CollectionBase, ByVal e As ItemEventArgs)

        Try
            Dim Tab As Tab = e.Item
            Dim doc As Document = Tab.Document

            Application.ActiveDocument = doc

            Dim TabPage As TabPage
            If doc.Inspector Is Nothing Then
                doc.Inspector = Activator.CreateInstance(doc.InspectorType)
            End If

            ' If no inspector could be created, the page gets only a title and stays empty.
            If doc.Inspector Is Nothing Then
                TabPage = New TabPage(Tab.Name)
                TabPage.Text = Tab.Name
            Else
                TabPage = New TabPage(Tab.Name, doc.Inspector)
            End If
            TabPage.Tag = Tab
            Tab.TabPage = TabPage
            TabControl.TabPages.Add(TabPage)

            Tab.Show()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Public Function TabsCount() As Integer
        Return TabControl.TabPages.Count
    End Function
    ''' <summary>
    ''' Each guard returns quietly, so a tab without a page is never selected.
    ''' </summary>
    Private Sub ShowTab(ByVal item As ItemBase, ByVal e As EventArgs)
        Try
            If item Is Nothing Then Return
            Dim TabItem As Tab = item
            If TabItem Is Nothing Then Return
            If TabItem.TabPage Is Nothing Then Return
            Dim TabPage As TabPage = TabItem.TabPage
            Application.ActiveTab = TabItem
            TabPage.Selected = True

            'explorers
            Try
                ' The document type picks which explorer gets focus. "Browser" maps to the "CVs"
                ' explorer, and any other type leaves focus alone. The inner Try keeps an explorer
                ' failure from stopping the diary refresh and the tab-count check below.
                Select Case TabItem.Document.RSType.ToString
                    Case "Contacts"
                        Application.Explorers("Contacts").Tag.SetFocus()
                    Case "Companies"
                        Application.Explorers("Companies").Tag.SetFocus()
                    Case "Vacancies"
                        Application.Explorers("Vacancies").Tag.SetFocus()
                    Case "Browser"
                        Application.Explorers("CVs").Tag.SetFocus()
                    Case Else
                        'do nothing
                End Select

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            ' The diary tables are refreshed on every tab show except for pages whose title starts
            ' with "Desk".
            If Not TabPage.Title.StartsWith("Desk") Then
                DiaryData.UpdateTables(False)
            End If
            ' The warning fires only at exactly 20 pages, so at 21 it stays silent. Because it
            ' runs on each show, it repeats for as long as the count stays at 20.
            If TabControl.TabPages.Count = 20 Then
                MessageBox.Show("You now have 20 tabs open - please close some tabs", "Tabs Control",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As ObjectDisposedException
            'do nothing - happens with control forms
        Catch ex As Exception
            MessageBox.Show("Show Tab " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The page leaves the control and its content is detached before the page
    ''' is disposed. After that, the document and tab leave their collections and are disposed last.
    ''' </summary>
    Private Sub CloseTab(ByVal item As ItemBase, ByVal e As EventArgs)
        'this routine just closes the main window and the supporting datacontrol form
        Try

            Dim tabItem As Tab = item
            Dim doc As Document = tabItem.Document


            TabControl.TabPages.Remove(tabItem.TabPage)
            tabItem.TabPage.Control = Nothing
            tabItem.TabPage.Dispose()
            tabItem.TabPage = Nothing

            Documents.Remove(doc)

            Tabs.Remove(tabItem)
            doc.Inspector = Nothing
            doc.Dispose()
            tabItem.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub



    ''' <summary>
    ''' Returns False to keep the page open and True to let it close. The Tab is taken from
    ''' Application.ActiveTab, not from the passed page; the passed page only has its Control
    ''' cleared.
    ''' </summary>
    Public Function CloseTabPage(ByRef Tab As TabPage) As Boolean

        ' With no active tab the method still returns True, so the close goes ahead.
        If ActiveTab Is Nothing Then
            MessageBox.Show("Error in tab controller - Please close all tabs and close Recruit Studio")
            Return True
        End If

        Dim myTab As Tab = Application.ActiveTab
        Dim doc As Document = myTab.Document ' Application.ActiveDocument
        ' Journal insert with event code 31. Values are quoted into the text, so the name and
        ' message have their single quotes doubled before formatting.
        Dim SQL As String =
                "Insert Into Journal (EventId, EventDate, Event, Username,Text) Values('{0}', '{1}',31,N'{2}',N'{3}') "

        Try
            ' A False CloseQuery result vetoes the close. "Desktop2" never closes. "LeadsForm2"
            ' and "LonglistKanban" ignore the result, and types not listed close without asking.
            ' In the Try-wrapped cases an inspector error does not block the close, and an
            ' ObjectDisposedException anywhere in this block is swallowed.
            Select Case doc.RSType
                Case "Contacts", "CVComposer", "ContractorForm", "AppTracker1"

                    If Not doc.Inspector.CloseQuery Then Return False
                Case "Vacancies", "Companies", "JobsBoard", "ImportExcel", "Listing2", "AllCompanies", "Emailer3",
                     "Emailer4", "OrganiserMain", "MenusMain", "Placements", "Placements2", "Interviews2",
                     "PendingCVs", "Whiteboard", "Emailer2", "SQLIssuer", "WDSSearch2", "StartForm", "OutLookInterface"
                    If Not doc.Inspector.CloseQuery Then Return False
                Case "Contact"
                    Try
                        If Not doc.Inspector.CloseQuery Then Return False
                    Catch ex As Exception
                    End Try

                Case "LinkedIn", "AddCV2", "CandidatesPending", "ListsForm", "CompanyLists", "LongListSummary", "ImportSalesQL"
                    Try
                        If Not doc.Inspector.CloseQuery Then Return False
                    Catch ex As Exception

                    End Try
                Case "TempStaff2", "TempStaff", "OffersReport", "RSReports2", "ControlForms", "MarketMap", "RSOperatives"
                    If Not doc.Inspector.CloseQuery Then Return False
                    doc.Inspector.Close()

                Case "Desktop2"
                    Return False
                Case "IDEDiary"
                    DiaryData.Save()
                Case "MultiSearch", "SearchResults", "CallList", "SearchGUI", "CallBacks"
                    If Not doc.Inspector.CloseQuery Then Return False
                Case "Browser", "Help" 'webbrowser is not disposing properly so manage it differently
                    doc.Inspector.CloseDown()
                    RaiseEvent BrowserClosed()
                Case "Invoices"
                    If Not doc.Inspector.CloseQuery Then Return False

                Case "LeadsForm2"
                    doc.Inspector.CloseQuery()

                Case "LonglistKanban"
                    doc.Inspector.CloseQuery()
                Case "WebManager"
                    doc.Inspector.SaveOnClose()

            End Select
        Catch ex As ObjectDisposedException
        End Try


        ' A SocketException returns False, so the page stays open. Any other exception is shown or
        ' journaled, and the method still returns True.
        Try

            Tab.Control = Nothing
            Tabs.Remove(myTab)
            myTab.TabPage = Nothing
            myTab.Parent = Nothing
            myTab.Document = Nothing
            myTab.Close()
            myTab.Dispose()
            myTab = Nothing
            Documents.Remove(doc)
            doc.DataObject = Nothing
            doc.Inspector = Nothing
            doc.Parent = Nothing
            doc.Close()
            doc.Dispose()

            doc = Nothing
        Catch ex As SocketException
            MessageBox.Show("Data Service not available - Save cancelled. Try again later")
            Return False
        Catch ex As ObjectDisposedException

            ' The exception text is cut to 500 characters before quotes are doubled, so the stored
            ' text can end up longer than 500. For example, a 700-character trace keeps its first
            ' 500 characters.
            Application.DataService.Datasave.SQLNonQuery(String.Format(SQL, Application.Factory.GetStringKey, Date.Now.ToString("yyyy-MM-dd"),
                                                                        Replace(Application.LoginName, "'", "''"), Replace(StringLimit(ex.ToString, 500), "'", "''")))
        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Returns the first len characters. A 12-character string with len 500 comes back unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function

    ''' <summary>
    ''' newpage.Tag holds the Tab set in TabAdded. The vacancy-in-view values are filled only when
    ''' the newly active document is a Vacancies document and are cleared otherwise.
    ''' </summary>
    Private Sub TabPageSelected(ByVal sender As TabControl, ByVal oldpage As TabPage, ByVal newpage As TabPage)
        'refresh any vacancy dependent lists
        'get current tab and document for use in Applicants and SalesQuick
        Try

            Application.ActiveTab = newpage.Tag
            Application.ActiveDocument = Application.ActiveTab.Document
            If String.Equals(Application.ActiveDocument.RSType, "Vacancies") Then
                vacancyInViewId = Application.ActiveDocument.Id
                vacancyInView = Application.ActiveDocument.Name
            Else
                vacancyInViewId = String.Empty
                vacancyInView = String.Empty
            End If
            ' Only pages whose titles start with these three prefixes reload their inspector data
            ' on selection.
            If newpage.Title.StartsWith("TeamsDash") Or newpage.Title.StartsWith("Applicants") Or newpage.Title.StartsWith("Organiser") Then
                Application.ActiveDocument.Inspector.RefreshData()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the first tab whose name starts with "Temp Staff2". If there is none, it clicks the
    ''' main menu item named exactly "Temp Staff2" to open the module.
    ''' </summary>
    Public Sub ShowTempStaff2()
        For Each tab As RSObjectModel.Tab In Tabs
            If tab.Name.StartsWith("Temp Staff2") Then
                tab.Show()
                Exit Sub
            End If
        Next
        'Open the module if not open
        Dim menu As RSObjectModel.Menu = Menus(0)
        For Each menuItem As MainMenuItem In MainMenuItems
            If menuItem.Name = "Temp Staff2" Then

                menuItem.Click(menuItem.Tag)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works only through the first "Temp Staff2" tab. The inspector returns a form that is shown
    ''' modally and disposed once it closes.
    ''' </summary>
    Public Sub ShowCalendar(ByVal Id As String, ByVal name As String)
        For Each tab As RSObjectModel.Tab In Tabs
            If tab.Name.StartsWith("Temp Staff2") Then
                'open the calendarform with parameters
                'this may need to invoke the cellclick event to repopulate the calendar
                ' the calendar form checks if current dates match initial jobstart and end dates
                With tab.Document.Inspector.InvokeCalendar(Id, name)     'the timetable picks this up when dataloaded fires
                    .showdialog()
                    .dispose()
                End With
                Exit Sub
            End If
        Next
        ' Reached only when no matching tab exists.
        MessageBox.Show("Please open TempStaff2 to make the Calendar accessible")
    End Sub

    ''' <summary>
    ''' Gives listed inspectors a chance to save, but ignores their answers and removes no tabs. An
    ''' exception stops the loop for the remaining documents. The Finally still records activity
    ''' code 2 when recording is on and resets the cursor.
    ''' </summary>
    Public Sub CloseAll()
        Try

            For Each doc As Document In Documents
                Select Case doc.RSType
                    Case "Contacts", "Vacancies", "Companies", "Interviews2", "LeadsForm2"
                        doc.Inspector.CloseQuery()

                    Case "ImportExcel", "Listing2", "ContractorForm", "MenusMain", "Placements", "PendingCVs",
                             "ControlForms", "SearchGUI", "Whiteboard", "Emailer2", "CallList", "TempStaff",
                             "WDSSearch2", "SQLIssuer", "CallBacks"
                        doc.Inspector.CloseQuery()
                    ' "Diary" passes True to UpdateTables, where ShowTab passes False.
                    Case "Diary"
                        DiaryData.UpdateTables(True)
                    Case "WebManager"
                        doc.Inspector.SaveOnClose()
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If UserActivityRecording Then
                ActivityObject.CreateUserActivity(2, 0, "")

            End If

            Cursor.Current = Cursors.Default
        End Try


    End Sub

End Class
