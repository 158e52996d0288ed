''' <summary>
''' Turns public method calls into events for subscribers, and also handles its own new-sector event
''' by adding a row to the "Sectors" table of the shared dsDataSet1. Those rows stay pending in the
''' dataset until SaveChanges passes them to DataSave. CloseDown detaches the internal handler.
''' </summary>
Public Class MenusController

    Public Event OnNewSector(ByVal name As String)
    Public Event OnMenuSelected(ByVal parentName As String, ByVal name As String, ByVal Id As Integer)
    Public Event OnSectorSelected(ByVal name As String, ByVal item As String, ByVal Id As Integer)
    Public Event OnHeaderNodeSelected(ByVal name As String, ByVal Id As Integer)
    Public Event OnShowDataset()
    Public Event OnDataTransfer(ByVal sectorName As String, ByVal tag As Integer)
    Public Event OnDeleteSector(ByVal sectorName As String)
    Public Event OnSkillAdded(ByVal skill As String)
    Public Event OnSkillDeleted(ByVal skill As String)
    Public Event OnResetMenusTree(ByVal currentTable As String)

    Public Sub NewSector(ByVal name As String)
        RaiseEvent OnNewSector(name)
    End Sub

    Public Sub MenuSelected(parentName As String, ByVal name As String, ByVal Id As Integer)
        RaiseEvent OnMenuSelected(parentName, name, Id)
    End Sub

    Public Sub SectorSelected(name As String, ByVal item As String, ByVal Id As Integer)
        RaiseEvent OnSectorSelected(name, item, Id)
    End Sub

    Public Sub HeaderNodeSelected(ByVal name As String, ByVal Id As Integer)
        RaiseEvent OnHeaderNodeSelected(name, Id)
    End Sub

    Public Sub ShowDataset()
        RaiseEvent OnShowDataset()
    End Sub

    Public Sub DeleteSector(sector As String)
        RaiseEvent OnDeleteSector(sector)
    End Sub

    ''' <summary>
    ''' Runs on every OnNewSector raised by NewSector; column 0 gets a key from
    ''' DataServer.GetStringKey and column 1 the given name.
    ''' </summary>
    Private Sub NewSectorCreated(ByVal name As String) Handles Me.OnNewSector
        Dim dr As DataRow = dsDataSet1.Tables("Sectors").NewRow()
        dr.Item(0) = DataServer.GetStringKey("Sectors")
        dr.Item(1) = name
        dr.EndEdit()
        dsDataSet1.Tables("Sectors").Rows.Add(dr)
    End Sub

    Public Sub SaveChanges()
        ' With no pending edits, nothing is sent and MenusUpdated is not called.
        If dsDataSet1.HasChanges() Then
            DataSave.SaveData(dsDataSet1.GetChanges())
            ' Accepting after the save marks the rows unchanged, so the next SaveChanges does not
            ' send them again.
            dsDataSet1.AcceptChanges()
            DataSave.MenusUpdated()
        End If
    End Sub

    Public Sub SkillAdded(ByVal skill As String)
        RaiseEvent OnSkillAdded(skill)
    End Sub

    Public Sub ResetMenusTree(ByVal currentTable As String)
        RaiseEvent OnResetMenusTree(currentTable)
    End Sub

    Public Sub CloseDown()
        ' After this, NewSector still raises the event but no row is added.
        RemoveHandler OnNewSector, AddressOf NewSectorCreated
    End Sub
End Class
