''' <summary>
''' Shows the sectors and segments of the contact opened in the active document as a tree. The
''' constructor subscribes to the data object's open and clear contact events. On open, the panel
''' reads the contact's sector instances, or falls back to the Sector field on the contact record,
''' then loads its segments and nests each segment under the sector with the same SectorId.
''' CloseDown unhooks both handlers and closes the panel.
''' </summary>
Public Class SectorsPanel
    Private Datasource As BusinessComponent

    Private getSectors As String = "SELECT Sectors.Sector, Sectors.SectorId " &
        "FROM SectorInstances INNER JOIN  Sectors ON SectorInstances.SectorId = Sectors.SectorId " &
        "WHERE SectorInstances.ObjectId = '{0}'"

    Private getSegments As String = "SELECT Segments.Segment, Segments.SectorId " &
        "FROM SgmtInstances INNER JOIN  Segments ON SgmtInstances.SegmentId = Segments.SegmentId " &
        "WHERE (SgmtInstances.ObjectId = '{0}')"
    ''' <summary>
    ''' The fallback matches the contact's Sector text to a Sectors row, so it still supplies a
    ''' SectorId for the segment matching.
    ''' </summary>
    Private getInRecordSector As String = "SELECT Contacts.Sector, Sectors.SectorId FROM Contacts CROSS JOIN  Sectors WHERE Contacts.ContactId = '{0}' AND Contacts.Sector=Sectors.Sector"


    Public Sub New()
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        AddHandler Datasource.OnClearContact, AddressOf OnClear
    End Sub
    Private Sub SectorsPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub OnOpenObject(ByVal Id As String)
        Try
            Dim sectorNames As New List(Of String)

            Cursor.Current = Cursors.WaitCursor
            TreeView1.Nodes.Clear()

            ' Doubling single quotes keeps the id inside the SQL literal, so O'Hara becomes
            ' O''Hara; a Nothing id becomes an empty string.
            Dim safeId As String = If(Id, String.Empty).Replace("'", "''")

            Dim dtResult As DataTable = RRdata.DataServer.SQLQuery(String.Format(getSectors, safeId))
            ' Exiting here leaves the tree empty because it was cleared above, and Finally still
            ' restores the cursor.
            If dtResult Is Nothing Then Exit Sub

            If dtResult.Rows.Count = 0 Then
                dtResult = RRdata.DataServer.SQLQuery(String.Format(getInRecordSector, safeId))
                If dtResult Is Nothing Then Exit Sub
                If dtResult.Rows.Count = 0 Then Exit Sub

            End If

            ' Segments are read from the object's own segment instances, even when the sectors
            ' came from the fallback query.
            Dim dtSegments As DataTable = RRdata.DataServer.SQLQuery(String.Format(getSegments, safeId))
            If dtSegments Is Nothing Then Exit Sub

            Dim nSectors As New TreeNode("Sectors")
            TreeView1.Nodes.Add(nSectors)

            For Each dr As DataRow In dtResult.Rows
                ' sectorNames keeps each sector name once, so duplicate rows from the join add only one
                ' node.
                If Not sectorNames.Contains(dr(0).ToString) Then
                    sectorNames.Add(dr(0).ToString)
                    Dim nSector As New TreeNode(dr(0).ToString)
                    nSectors.Nodes.Add(nSector)
                    For Each sr As DataRow In dtSegments.Rows
                        ' A segment is placed under a sector by comparing the two SectorId values
                        ' as strings.
                        If sr("SectorId").ToString.Equals(dr("SectorId").ToString) Then
                            Dim nSub As New TreeNode(sr(0).ToString)
                            nSector.Nodes.Add(nSub)
                        End If
                    Next
                End If

            Next
            TreeView1.ExpandAll()
        Catch ex As Exception
            ' Any failure while querying or building the tree is shown to the user as the full
            ' exception text.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub OnClear()
        TreeView1.Nodes.Clear()
    End Sub
    ''' <summary>
    ''' Removing the handlers stops the data object from calling into a closed panel; after
    ''' Datasource is set to Nothing, a second call would fail on RemoveHandler.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        RemoveHandler Datasource.OnClearContact, AddressOf OnClear
        Datasource = Nothing
        Me.Close()
    End Sub

End Class
