''' <summary>
''' The desktop tab: the user's DeskTop rows (RRdata.dtDeskTop) as labels at their XCoord/YCoord
''' places. A double-click opens a saved web page (types 9 and 11, Browser.vb) in the Browser tab,
''' or a saved search list (type 14) in the Search tab.
''' </summary>
Public Class Desktop2

    ' slot grid of new icons, and the DeskTopType of a saved search list (SearchResults2)
    Private Const SlotWidth As Integer = 110
    Private Const SlotHeight As Integer = 80
    Private Const SearchListType As Integer = 14

    Public Sub SetDeskTop()
        Panel1.Controls.Clear()
        For Each row As DataRow In RRdata.dtDeskTop.Select()
            If row("UserName").ToString = RRdata.sLogInName Then AddIcon(row)
        Next
    End Sub

    ''' <summary>
    ''' The first slot of the grid, row by row, that none of the user's icons takes.
    ''' </summary>
    Public Function GetFreeSlot(ByVal user As String) As Point
        Dim taken = (From r In RRdata.dtDeskTop.Select() Where r("UserName").ToString = user AndAlso Not r.IsNull("XCoord") AndAlso Not r.IsNull("YCoord")
                     Select New Point(CInt(r("XCoord")), CInt(r("YCoord")))).ToList
        Dim columns As Integer = Math.Max(1, (Panel1.ClientSize.Width - 30) \ SlotWidth)
        Dim slot As Integer = 0
        Do
            Dim p As New Point(30 + (slot Mod columns) * SlotWidth, 30 + (slot \ columns) * SlotHeight)
            If Not taken.Contains(p) Then Return p
            slot += 1
        Loop
    End Function

    ''' <summary>
    ''' Puts an icon for a search list saved on the server (fileRef) on the user's desktop.
    ''' </summary>
    Public Sub SearchResultsToDeskTop(ByVal fileRef As String, ByVal label As String)
        Dim p As Point = GetFreeSlot(RRdata.sLogInName)
        Dim row As DataRow = RRdata.dtDeskTop.NewRow
        row(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey()
        row("DeskTopType") = SearchListType
        row("UserName") = RRdata.sLogInName
        row("UserId") = RRdata.userId
        row("Ref") = IO.Path.GetDirectoryName(fileRef)
        row("Folder") = ""
        row("Filename") = fileRef
        row("Text") = label
        row("XCoord") = p.X
        row("YCoord") = p.Y
        RRdata.dtDeskTop.Rows.Add(row)
        AddIcon(row)
    End Sub

    Public Sub SMS()
        Label1.Text = "SMS service connected"
    End Sub

    Private Sub AddIcon(ByVal row As DataRow)
        Dim caption As String = row("Text").ToString
        If caption = "" Then caption = If(row("Filename").ToString <> "", IO.Path.GetFileName(row("Filename").ToString), row("Ref").ToString)
        Dim link As New LinkLabel With {.Text = caption, .Tag = row, .AutoSize = False, .Size = New Size(SlotWidth - 10, SlotHeight - 10),
                                         .BorderStyle = BorderStyle.FixedSingle}
        If Not row.IsNull("XCoord") AndAlso Not row.IsNull("YCoord") Then link.Location = New Point(CInt(row("XCoord")), CInt(row("YCoord")))
        AddHandler link.DoubleClick, AddressOf Icon_DoubleClick
        Panel1.Controls.Add(link)
    End Sub

    Private Sub Icon_DoubleClick(sender As Object, e As EventArgs)
        Dim row As DataRow = CType(CType(sender, Control).Tag, DataRow)
        Select Case CInt(row("DeskTopType"))
            Case 9, 11
                CType(RRdata.DisplayForms.ShowForm(GetType(Browser), "Browser"), Browser).Page(row("Ref").ToString)
            Case SearchListType
                CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI).SearchResults1.ListResults("", row("Filename").ToString)
        End Select
    End Sub
End Class
