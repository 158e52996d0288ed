Imports System.IO
Imports System.Reflection

' Test helper: the part of Form1's start that joins the add-in (main menu, tab controller on a shown
' window, diary object, a tab for each document added) and Form1.LoadAddIns, run as the start runs it.
Public Module AddInHost
    Public Tabs As Crownwood.DotNetMagic.Controls.TabControl
    Public Controller As TabController

    Public Sub Start()
        If Controller IsNot Nothing Then Return
        RSObjectModel.Application.LoginName = "Admin"
        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(New Timer)
        RSObjectModel.Application.Menus.Add(New RSObjectModel.Menu("Main Menu", "", Nothing, Nothing))
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd,
            Sub(c, e) If TypeOf e.Item Is RSObjectModel.Document Then e.Item.Show()
        Tabs = New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Dim window As New Form With {.Width = 1200, .Height = 800}
        window.Controls.Add(Tabs)
        window.Show()
        Controller = New TabController(Tabs)
        ' a first page that stays, as the desktop does
        Dim home As RSObjectModel.Document = RSObjectModel.Application.Documents.New("Home", "Home", "")
        home.Inspector = New Panel
        RSObjectModel.Application.Documents.Add(home)
        If RRdata.dtAddIns.Columns.Count = 0 Then RRdata.dtAddIns.Columns.Add("Name")
    End Sub

    ' LoadAddIns for the add-ins named, as RSConfiguration.xml's RSAddIns rows; returns the messages shown.
    Public Function LoadAddIns(ParamArray names() As String) As List(Of String)
        RRdata.dtAddIns.Rows.Clear()
        For Each name As String In names
            RRdata.dtAddIns.Rows.Add(name)
        Next
        Dim form As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Form1))
        GC.SuppressFinalize(form)
        Dim load As MethodInfo = GetType(Form1).GetMethod("LoadAddIns", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' start.sh starts the program in the repository's folder, which the configured folder is relative to
        Dim folder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        Try
            Return Dialogs.Answering(Sub() load.Invoke(form, Nothing))
        Finally
            Environment.CurrentDirectory = folder
        End Try
    End Function

    Public Function MenuItems() As List(Of RSObjectModel.MainMenuItem)
        Return RSObjectModel.Application.MainMenuItems.Cast(Of RSObjectModel.MainMenuItem).Where(Function(m) m.Name = "Temp Staff2").ToList
    End Function

    Public Function ModuleTabs() As List(Of RSObjectModel.Tab)
        Return RSObjectModel.Application.Tabs.Cast(Of RSObjectModel.Tab).Where(Function(t) t.Name.StartsWith("Temp Staff2")).ToList
    End Function

    ' Starts the program's add-ins once, then clicks the Temp Staff2 main-menu item; returns its screen.
    Public Function OpenModule() As TempStaff2.TempsMain
        Start()
        If MenuItems.Count = 0 Then LoadAddIns("TempStaff2")
        If ModuleTabs.Count = 0 Then
            Dim item As RSObjectModel.MainMenuItem = MenuItems.First
            Assert.Empty(Dialogs.Answering(Sub()
                                               item.Click(item.Tag)
                                               Application.DoEvents()
                                           End Sub))
        End If
        Return CType(ModuleTabs.First.Document.Inspector, TempStaff2.TempsMain)
    End Function

    ' Closes the module's tabs as the page's close button does (Form1.OnTabPageClose); returns the messages shown.
    Public Function CloseModule() As List(Of String)
        Return Dialogs.Answering(Sub()
                                     For Each tab As RSObjectModel.Tab In ModuleTabs()
                                         RSObjectModel.Application.ActiveTab = tab
                                         Dim page As Crownwood.DotNetMagic.Controls.TabPage = tab.TabPage
                                         If Controller.CloseTabPage(page) Then page.Dispose()
                                     Next
                                 End Sub)
    End Function

    Public Function Find(Of T As Control)(parent As Control) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module

' Closes what the tests opened before the run ends, so no screen is left to the finalizers.
Public Class HostCleanup
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        If AddInHost.Controller Is Nothing Then Return
        AddInHost.CloseModule()
        AddInHost.Tabs.FindForm().Dispose()
    End Sub
End Class
