''' <summary>
''' Loads the placements for one company into the CompanyPlacements view and reloads them when the
''' data object reports a company click or open. The constructor builds a single SQL template with a
''' {0} slot for the company id and subscribes to both events. The view calls Formloaded once it has
''' loaded, and ReadData fills the same DataTable every time. CloseDown removes both handlers and
''' drops the references.
''' </summary>
Public Class CompanyPlacePresenter
    Dim View As CompanyPlacements
    Dim Datasource As BusinessComponent
    Dim currentCompany As String = ""
    ''' <summary>
    ''' These pieces are joined in order in the constructor, so each one ends with a space to keep
    ''' the SQL words apart.
    ''' </summary>
    Dim sqlQuery1 As String = "SELECT Placements.PlacementId, Placements.DisplayName, Placements.DatePlaced, Placements.Position, Placements.Company, Placements.ClientName, "
    Dim sqlQuery2 As String = "Placements.Username, Placements.StartDate, Placements.Sector "
    Dim sqlQuery3 As String = "FROM Vacancies INNER JOIN "
    Dim sqlQuery4 As String = "Companies ON Vacancies.CompanyId = Companies.CompanyId INNER JOIN "
    Dim sqlQuery5 As String = "Placements ON Vacancies.JobNumber = Placements.VacancyId "
    Dim sqlQuery6 As String = "Where Companies.CompanyId = '{0}'"
    Dim sqlCommand As Text.StringBuilder
    Dim dtPlacements As DataTable

    Sub New(form As CompanyPlacements)
        View = form
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)

        sqlCommand = New Text.StringBuilder
        sqlCommand.Append(sqlQuery1)
        sqlCommand.Append(sqlQuery2)
        sqlCommand.Append(sqlQuery3)
        sqlCommand.Append(sqlQuery4)
        sqlCommand.Append(sqlQuery5)
        sqlCommand.Append(sqlQuery6)
        AddHandler Datasource.OnCompanyClicked, AddressOf OnCompanyClicked
        AddHandler Datasource.OnOpenCompany, AddressOf OnCompanyOpened

    End Sub

    Public Sub CloseDown()
        RemoveHandler Datasource.OnCompanyClicked, AddressOf OnCompanyClicked
        RemoveHandler Datasource.OnOpenCompany, AddressOf OnCompanyOpened
        ' Handlers are removed before the fields are cleared, because RemoveHandler needs
        ' Datasource to still refer to the object.
        Datasource = Nothing
        View = Nothing
    End Sub

    Public Sub Formloaded()
        ReadData()

    End Sub

    Private Sub ReadData()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The first read creates the table and binds it to the view, which sets up its
            ' columns. Later reads clear and merge into that same table, so the existing binding
            ' picks up the new rows.
            If dtPlacements Is Nothing Then
                ' Single quotes are doubled before formatting, so an id of O'Neil becomes O''Neil
                ' inside the quoted literal.
                dtPlacements = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCommand.ToString, Replace(currentCompany, "'", "''")))
                View.DataSource = dtPlacements

            Else
                dtPlacements.Clear()
                dtPlacements.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlCommand.ToString, Replace(currentCompany, "'", "''"))))
            End If

            ' AcceptChanges marks the rows as unchanged, so they do not show up as pending
            ' additions from the merge.
            dtPlacements.AcceptChanges()

        Catch ex As Exception
            ' If the query fails after Clear, the table stays empty rather than keeping the
            ' previous company's rows.
            MessageBox.Show("Cannot read Placements data from database")
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub


    Private Sub OnCompanyClicked(Id As String)
        ' A click on the company already shown does nothing. The data is read only once the view
        ' has loaded, otherwise Formloaded reads it later.
        If currentCompany <> Id Then
            currentCompany = Id
            If View.IsLoaded Then
                ReadData()
            End If
        End If

    End Sub

    Private Sub OnCompanyOpened(Id As String)
        ' Stores the id and re-reads when the view is already loaded.
        currentCompany = Id
        ' Unlike a click, an open re-reads even when the id is unchanged.
        If View IsNot Nothing AndAlso View.IsLoaded Then
            ReadData()
        End If

    End Sub
End Class
