Imports System.Text
Public Class OpSummaryControl

    Private controller As Controller
    Private dtSummary As DataTable
    Private ds As DataSet
    Private sqlLine1 As String = "SELECT Contracts2.OperativeId, Contacts.DisplayName, Contracts2.CompanyName, Contracts2.Description, Contracts2.payrate,Contracts2.chargerate,contracts2.startdate,contracts2.enddate"
    Private sqlLine2 As String = " FROM Contracts2 INNER JOIN"
    Private sqlLine4 As String = " Contacts On Contacts.contactid=contracts2.operativeId"
    ''' <summary>
    ''' {0} is the user pattern, {1} is the week's last day and {2} is its first day. A contract
    ''' counts if its user matches, it starts by the end of the last day and it is open-ended, has
    ''' no end date, or ends on or after the first day.
    ''' </summary>
    Private sqlLine5 As String = " WHERE (Contracts2.StartDate <= '{1}T23:59:59') AND (EndDate = '2000-01-01' OR EndDate is Null OR EndDate >= '{2}T00:00:00') AND (Contracts2.Username LIKE '{0}')"
    Private sqlCommand As New StringBuilder


    Sub New()
        controller = GlobalVariables.ControllerObj
        'construct the command etc
        sqlCommand.Append(sqlLine1)
        sqlCommand.Append(sqlLine2)
        sqlCommand.Append(sqlLine4)
        sqlCommand.Append(sqlLine5)
        GetSummaryData()
        AddHandler controller.RefreshLists, AddressOf OnRefresh
        AddHandler controller.ShowInForm, AddressOf OnRefresh
    End Sub

    Public ReadOnly Property DataTable() As DataTable
        Get
            Return dtSummary
        End Get
    End Property

    Public Sub OnClose()
        RemoveHandler controller.RefreshLists, AddressOf OnRefresh
        RemoveHandler controller.ShowInForm, AddressOf OnRefresh
    End Sub

    Private Sub OnRefresh()
        ' The summary is not reloaded while a tab whose ItemId starts with "Booki" is active.
        If controller.ActiveTab.ItemId.StartsWith("Booki") Then Exit Sub
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        GetSummaryData()
        Windows.Forms.Cursor.Current = Cursors.Default
        Exit Sub
    End Sub

    Private Sub GetSummaryData()
        'get the contracts running during the selected week
        Dim userID As String
        Dim weekPoint As Date = controller.WeekEnding

        If controller.ShowAllAvailableOperatives Then
            userID = "%"
        Else
            userID = SqlText(controller.CurrentUser) & "%"
        End If


        ' The table is created once. Later loads use Clear and Merge, so the form's BindingSource
        ' stays bound to the same instance.
        If dtSummary Is Nothing Then
            ' For a week ending on a Sunday, {1} is that Sunday and {2} is the Monday six days
            ' earlier, both written as yyyy-MM-dd.
            dtSummary = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCommand.ToString, userID, weekPoint.ToString("yyyy-MM-dd"), weekPoint.AddDays(-6).ToString("yyyy-MM-dd")))
        Else
            dtSummary.Clear()
            dtSummary.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCommand.ToString, userID, weekPoint.ToString("yyyy-MM-dd"), weekPoint.AddDays(-6).ToString("yyyy-MM-dd"))))
        End If

    End Sub

End Class
