''' <summary>
''' Shows every filled-in field of a placement, read from the active record's Placements table or,
''' when not loaded there, from the data server.
''' </summary>
Public Class PlacedDetails
    Public Sub New(ByVal placementId As String)
        InitializeComponent()
        Dim placements As DataTable = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).GetDataSet.Tables("Placements")
        Dim placement As DataRow = If(placements Is Nothing, Nothing, placements.Rows.Find(placementId))
        If placement Is Nothing Then
            Try
                Dim rows As DataTable = RRdata.DataServer.SelectFromTable("Placements", String.Format("PlacementId = '{0}'", placementId.Replace("'", "''")))
                If rows.Rows.Count > 0 Then placement = rows.Rows(0)
            Catch ex As Net.Sockets.SocketException
                MessageBox.Show("Data Service not available")
            End Try
        End If
        If placement Is Nothing Then Exit Sub
        CompanyDetails.ShowFields(DataGridView1, placement, (From c As DataColumn In placement.Table.Columns Where c.Ordinal > 0 AndAlso Not placement.IsNull(c) AndAlso placement(c).ToString <> "" Select c.ColumnName).ToArray)
    End Sub
End Class
