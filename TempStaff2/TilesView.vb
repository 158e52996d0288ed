''' <summary>
''' One client's week as seven day columns of tiles: pending requests in the colours ClientViewData
''' sets, booked days in blue. A click picks or drops a pending tile, a double click on a booked
''' tile opens its booking.
''' </summary>
Public Class TilesView
    Private Controller1 As Controller
    ''' <summary>
    ''' There are seven panels, index 0 to 6, one per column.
    ''' </summary>
    Private days(6) As FlowLayoutPanel
    ''' <summary>
    ''' This is the last tile clicked, of any type; Find works only when it is a pending tile.
    ''' </summary>
    Private selectedTile As ClientViewItem

    Public Sub New(ctrl As Controller)
        InitializeComponent()
        Controller1 = ctrl
        For i As Integer = 0 To 6
            ' Each of the seven columns takes 100/7, about 14.29 percent, of the width.
            TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / 7))
            days(i) = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown,
                                                .WrapContents = False, .AutoScroll = True, .BorderStyle = BorderStyle.FixedSingle}
            TableLayoutPanel1.Controls.Add(days(i), i, 0)
        Next
    End Sub

    Public Sub PopulateView(Id As String)
        Controller1.ClientViewData.GetTileList(Id)
        ShowTiles()
    End Sub

    ''' <summary>
    ''' Redraws every tile from the client view's current tile list without reloading it.
    ''' </summary>
    Public Sub ShowTiles()
        Dim data As ClientViewData = Controller1.ClientViewData
        If data Is Nothing Then Return
        WeekLabel.Text = data.CompanyName & " - week ending " & data.WeekEnding.ToString("dd MMM yyyy")
        For i As Integer = 0 To 6
            ' Column 0 is six days before WeekEnding and column 6 is WeekEnding itself; if
            ' WeekEnding is a Sunday, column 0 is the Monday before.
            Dim day As Date = data.WeekEnding.AddDays(i - 6)
            ' The controls are copied to a list first because disposing a control removes it from
            ' the collection being looped.
            For Each old As Control In days(i).Controls.Cast(Of Control).ToList
                old.Dispose()
            Next
            days(i).Controls.Add(New Label With {.Text = day.ToString("ddd dd MMM"), .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)})
            ' Only the date part of DayDate is compared, so tiles with a time still match their
            ' day.
            For Each tile As ClientViewItem In data.TilesDays.FindAll(Function(p) p.DayDate.Date = day)
                ' The width is the panel's client width less 25, raised to at least 80 by
                ' MakeTile: a panel 90 wide gives 65, shown as 80.
                days(i).Controls.Add(MakeTile(tile, days(i).ClientSize.Width - 25))
            Next
        Next
    End Sub

    Private Function MakeTile(tile As ClientViewItem, width As Integer) As Label
        Dim who As String
        If tile.TileType = "Booked" Then
            ' A booked tile names its operative; any other tile shows how many temps are still
            ' required.
            who = Controller1.OperativesModel.GetOperativeName(tile.OperativeId)
        Else
            who = tile.TempsRequired.ToString & " required"
        End If
        Dim lbl As New Label With {.Text = String.Join(Environment.NewLine, tile.PrimarySkill, tile.Shift & " " & tile.ShiftHours, who, tile.Status),
            .Width = Math.Max(width, 80), .Height = 80, .BorderStyle = BorderStyle.FixedSingle, .Tag = tile,
            .BackColor = If(tile.IsSelected, tile.SelectedBackColor, tile.BackColor)}
        ' An empty ForeColor leaves the label's default text colour.
        If Not tile.ForeColor.IsEmpty Then lbl.ForeColor = tile.ForeColor
        AddHandler lbl.Click, AddressOf Tile_Click
        AddHandler lbl.DoubleClick, AddressOf Tile_DoubleClick
        Return lbl
    End Function

    Private Sub Tile_Click(sender As Object, e As EventArgs)
        selectedTile = CType(CType(sender, Label).Tag, ClientViewItem)
        ' All tiles are redrawn so each one takes its selected or normal colour from the updated
        ' list.
        Controller1.ClientViewData.SetSelected(selectedTile)
        ShowTiles()
    End Sub

    Private Sub Tile_DoubleClick(sender As Object, e As EventArgs)
        Dim tile As ClientViewItem = CType(CType(sender, Label).Tag, ClientViewItem)
        ' Double clicking a pending tile opens nothing; only its single click takes effect.
        If tile.TileType = "Booked" Then Controller1.OpenContractForm(tile.ContractId)
    End Sub

    Private Sub BackButton_Click(sender As Object, e As EventArgs) Handles BackButton.Click
        Controller1.ClientViewBack()
    End Sub

    Private Sub ForwardButton_Click(sender As Object, e As EventArgs) Handles ForwardButton.Click
        Controller1.ClientViewForward()
    End Sub

    Private Sub BookButton_Click(sender As Object, e As EventArgs) Handles BookButton.Click
        Controller1.ClientViewData.BookSelectedDays()
    End Sub

    Private Sub RequestButton_Click(sender As Object, e As EventArgs) Handles RequestButton.Click
        Controller1.NewPendingBooking()
    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        Controller1.RefreshClientView()
    End Sub

    ''' <summary>
    ''' Searches the candidates for the pending request last clicked.
    ''' </summary>
    Private Sub FindButton_Click(sender As Object, e As EventArgs) Handles FindButton.Click
        If selectedTile Is Nothing OrElse selectedTile.TileType <> "Pending" Then
            MessageBox.Show("Click a booking request tile first")
            Return
        End If
        ' The form comes from the search object, which listens to its events and runs the search.
        Dim form As SearchForm = Controller1.SearchObj.GetSearchForm()
        ' Setting Tile fills the skill and postcode fields before the dialog shows.
        form.Tile = selectedTile
        form.ShowDialog()
        ' CloseSearchForm runs before Dispose, whether the search showed results or was cancelled.
        Controller1.SearchObj.CloseSearchForm()
        form.Dispose()
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        Return True
    End Function

End Class
