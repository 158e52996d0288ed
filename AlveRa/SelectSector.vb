''' <summary>
''' Picks one sector from the Sectors table, or only from the user's team sectors
''' (RRdata.TeamSectorList) when asked. PrimeSector tells the caller to make it the record's main
''' sector.
''' </summary>
Public Class SelectSector
    Private ReadOnly teamSectorsOnly As Boolean
    Private selectedSector1 As String = ""
    Private selectedSectorId1 As String = ""
    Private primeSector1 As Boolean

    Public Sub New(teamSectorsOnly As Boolean)
        InitializeComponent()
        Me.teamSectorsOnly = teamSectorsOnly
    End Sub

    Public ReadOnly Property SelectedSector As String
        Get
            Return selectedSector1
        End Get
    End Property

    Public ReadOnly Property SelectedSectorId As String
        Get
            Return selectedSectorId1
        End Get
    End Property

    Public ReadOnly Property PrimeSector As Boolean
        Get
            Return primeSector1
        End Get
    End Property

    ''' <summary>
    ''' Row filter keeping only the named sectors, e.g. Sector IN ('IT','O''Neil').
    ''' </summary>
    Friend Shared Function TeamFilter(sectors As IEnumerable(Of String)) As String
        Return "Sector IN (" & String.Join(",", sectors.Select(Function(s) "'" & s.Replace("'", "''") & "'")) & ")"
    End Function

    Private Sub SelectSector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sectors As DataView = RRdata.menuSource.Sectors
        If teamSectorsOnly AndAlso RRdata.TeamSectorList IsNot Nothing AndAlso RRdata.TeamSectorList.Count > 0 Then
            sectors.RowFilter = TeamFilter(RRdata.TeamSectorList)
        End If
        ListBox1.DisplayMember = "Sector"
        ListBox1.DataSource = sectors
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim sector As DataRowView = CType(ListBox1.SelectedItem, DataRowView)
        selectedSector1 = sector("Sector").ToString
        selectedSectorId1 = sector(0).ToString
        primeSector1 = CheckBox1.Checked
        DialogResult = DialogResult.OK
    End Sub
End Class
