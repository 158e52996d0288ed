''' <summary>
''' Loads unfilled positions, meaning availability rows with a positive count, whose start falls in
''' the seven days ending on its own weekEnding. It keeps that week separately from the controller
''' and moves it on week events, acting only when the active tab's id is for UnFilled. Each
''' successful load raises DataInput so the listener can read DataTable. Close detaches every
''' controller handler.
''' </summary>
Public Class UnFilledControl

    Public Event DataInput()
    Private dtData As DataTable
    Private Controller As Controller
    Private weekEnding As Date


    Public Sub New()
        Controller = GlobalVariables.ControllerObj
        ' The starting week comes from the controller's current week end, passed through
        ' GetWeekEnding.
        weekEnding = Controller.GetWeekEnding(Controller.WeekEnding)

        AddHandler Controller.OneWeekForward, AddressOf OnWeekForward
        AddHandler Controller.OneWeekBack, AddressOf OnWeekBack
        AddHandler Controller.SetWeekEnd, AddressOf OnSetWeekEnd
        AddHandler Controller.RefreshLists, AddressOf OnRefresh

    End Sub

    Public ReadOnly Property DataTable() As DataTable
        Get
            Return dtData
        End Get
    End Property

    Public Property WeekEnd() As Date
        Get
            Return weekEnding
        End Get
        Set(ByVal value As Date)
            weekEnding = value
        End Set
    End Property
    Public Sub GetData()

        'get all the unfilled positions starting in the selected week
        Dim sqlLine As String
        ' For a week ending on the 14th, start dates from the 8th at midnight up to just before
        ' 23:59:59 on the 14th qualify, ordered by company and then start date.
        sqlLine = "SELECT Contacts.Company, Contacts.DisplayName As Client, PendingContracts.Position, PendingContracts.ShiftHours, Availability.StartDate, Availability.EndDate, Availability.PositionsCount as UnFilled " & _
                    "FROM Availability INNER JOIN " & _
                     " Contacts ON Availability.ContactId = Contacts.ContactId INNER JOIN  " & _
                     " PendingContracts ON Availability.ContractId = PendingContracts.PendingId " & _
                     "WHERE (Availability.PositionsCount > 0) AND Availability.StartDate>='{0}T00:00:00' AND Availability.StartDate <'{1}T23:59:59' Order by Company, StartDate "

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            dtData = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlLine, weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), weekEnding.ToString("yyyy-MM-dd")))

            ' When the query returns nothing, DataTable becomes Nothing and DataInput is not
            ' raised.
            If dtData Is Nothing Then
                Exit Sub
            End If
            RaiseEvent DataInput()
            Exit Sub
        Catch ex As Exception
            ' Errors are shown with their full text and not rethrown, so callers carry on.
            MessageBox.Show(ex.ToString)
        Finally
            ' Finally restores the cursor on every path, including the early exits above.
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Sub OnRefresh()
        If Not Controller.ActiveTab.ItemId.StartsWith("UnFilled") Then Exit Sub
        GetData()
    End Sub

    Private Sub OnWeekForward()
        If Not String.Equals(Controller.ActiveTab.ItemId.Trim, "UnFilled") Then Exit Sub
        ' Only this control's copy of the week moves; the controller's WeekEnding is left alone.
        weekEnding = weekEnding.AddDays(7)
        GetData()
    End Sub

    Private Sub OnWeekBack()
        If Not Controller.ActiveTab.ItemId.Trim.StartsWith("UnFilled") Then Exit Sub
        weekEnding = weekEnding.AddDays(-7)
        GetData()
    End Sub

    Private Sub OnSetWeekEnd(ByVal dt As Date)
        If Not Controller.ActiveTab.ItemId.StartsWith("UnFilled") Then Exit Sub
        ' The dt argument is ignored and the controller's current week end is read instead.
        weekEnding = Controller.WeekEnding
        GetData()
    End Sub


    Public Sub Close()
        RemoveHandler Controller.OneWeekForward, AddressOf OnWeekForward
        RemoveHandler Controller.OneWeekBack, AddressOf OnWeekBack
        RemoveHandler Controller.RefreshLists, AddressOf OnRefresh
        RemoveHandler Controller.SetWeekEnd, AddressOf OnSetWeekEnd
        Controller = Nothing
        ' The table is disposed, so a listener must not keep reading DataTable after Close.
        If dtData IsNot Nothing Then dtData.Dispose()
    End Sub

End Class
