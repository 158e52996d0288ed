' Builds filtered and sorted DataView objects over shared lookup tables, mostly the Status, Types,
' LogNotes2, JobTitles and Segments custom tables plus tables held in dtUsers, dtSkills,
' dtSectors, dtLocations and dtSettings. Status and Types rows are split into lists by a numeric
' category column: StatusType or TypeIdentifier. Sector-dependent lists first turn a sector name
' into its id and then filter on that id. JobTitles and Segments look the id up in the Sectors
' custom table, while Skills goes through GetSectorId over dtSectors. The class holds no state, so
' the tables must already be loaded when a method is called.
Imports Contacts2020.BusinessLogic
Imports RSBusinessLogic2, RSDatasave2, RSProperties2
Imports System.Runtime.Remoting
Imports TreeGenerator

Public Class MenuHelper


    ''' <summary>
    ''' Each call returns a new view over the shared table, so a caller that changes the filter or
    ''' sort on its view does not change what other callers see.
    ''' </summary>
    Public Function UmbrellaComs() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 12",
            .Sort = "TypeValue ASC"
        }
    End Function

    ''' <summary>
    ''' The status lists all read the same Status table and differ only in the StatusType code they
    ''' keep, sorted by StatusValue.
    ''' </summary>
    Public Function AvailStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 10",
            .Sort = "StatusValue"
        }
    End Function
    Public Function ClientStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 1",
            .Sort = "StatusValue"
        }
    End Function

    ''' <summary>
    ''' Sort is set before RowFilter here, but the order of initializers does not change the rows or
    ''' their order.
    ''' </summary>
    Public Function CandidateStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .Sort = "StatusValue",
            .RowFilter = "StatusType = 2"
        }
    End Function

    Public Function VacancyStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 4",
            .Sort = "StatusValue"
        }
    End Function

    Public Function CompanyStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 3",
            .Sort = "StatusValue"
        }
    End Function

    Public Function InterviewStatus() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 5",
            .Sort = "StatusValue"
        }
    End Function

    ''' <summary>
    ''' Nationalities come from the Status table under StatusType 6, not from Types.
    ''' </summary>
    Public Function Nationalities() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
        .RowFilter = "StatusType = 6",
        .Sort = "StatusValue ASC"
        }
    End Function

    Public Function ContactType() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 1",
            .Sort = "TypeValue"
        }
    End Function

    Public Function VacancyType() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 4",
            .Sort = "TypeValue"
        }
    End Function

    Public Function SourceType() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 7",
            .Sort = "TypeValue ASC"
        }
    End Function

    Public Function VacancySource() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 11",
            .Sort = "TypeValue ASC"
        }
    End Function

    Public Function JobType() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types")) With {
            .RowFilter = "TypeIdentifier = 0",
            .Sort = "TypeValue"
        }
    End Function

    ''' <summary>
    ''' No Sort is set, so rows appear in the order they are stored in LogNotes2.
    ''' </summary>
    Public Function SubjectNotes() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("LogNotes2")) With {
            .RowFilter = "NoteType=1"
        }
    End Function

    Public Function EmailNotes() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("LogNotes2")) With {
            .RowFilter = "NoteType=0"
        }
    End Function

    ''' <summary>
    ''' The sector name is quoted by doubling apostrophes, so O'Neil becomes Sector = 'O''Neil'. The
    ''' first column of the first matching Sectors row is taken as the id.
    ''' </summary>
    Public Function JobTitles(ByVal sector As String) As DataView
        Dim SectorID As String

        Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables.Item("JobTitles"))
        ' If several rows share the name, only foundRows(0) counts. If none match, SectorID falls
        ' back to an empty string rather than Nothing.
        Dim foundRows() As DataRow = RSObjectModel.Application.CustomTables.Tables.Item("Sectors").Select(String.Format("Sector = '{0}'", Replace(sector, "'", "''")))
        If foundRows.Length > 0 Then
            SectorID = CStr(foundRows(0)(0))
        Else
            SectorID = ""
        End If

        ' A known id is matched exactly; an empty id keeps the LIKE '*' filter.
        dv.RowFilter = If(SectorID = "", "SectorId LIKE '*'", String.Format("SectorId = '{0}'", SectorID))
        dv.RowStateFilter = DataViewRowState.CurrentRows
        dv.Sort = "JobTitle ASC"
        Return dv
    End Function

    Public Function Segments(ByVal sector As String) As DataView
        Dim SectorID As String

        Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Segments"))
        ' The lookup here repeats JobTitles step for step; unlike GetSectorId it does not trim the
        ' name.
        Dim foundRows() As DataRow = RSObjectModel.Application.CustomTables.Tables.Item("Sectors").Select(String.Format("Sector = '{0}'", Replace(sector, "'", "''")))
        If foundRows.Length > 0 Then
            SectorID = CStr(foundRows(0)(0))
        Else
            SectorID = ""
        End If

        ' As in JobTitles, a known id is matched exactly; an unknown sector leaves every row with a
        ' SectorId visible.
        dv.RowFilter = If(SectorID = "", "SectorId LIKE '*'", String.Format("SectorId = '{0}'", SectorID))
        dv.Sort = "Segment ASC"
        Return dv
    End Function

    ''' <summary>
    ''' Users are shown with the Suspended filter only when that column exists, so tables without it
    ''' list everyone. A null Suspended counts as active.
    ''' </summary>
    Public Function Users() As DataView

        Dim dv As New DataView(dtUsers)
        If dtUsers.Columns.Contains("Suspended") Then
            dv.RowFilter = "Suspended is null OR Suspended = false"
        End If
        dv.RowStateFilter = DataViewRowState.CurrentRows
        dv.Sort = "UserName ASC"

        Return dv

    End Function

    ''' <summary>
    ''' AllUsers applies no Suspended filter, so suspended users are included.
    ''' </summary>
    Public Function AllUsers() As DataView
        Return New DataView(dtUsers) With {
            .Sort = "UserName ASC"
        }
    End Function

    ''' <summary>
    ''' Passing "*" skips the sector lookup. For example, Skills(2, "*") gives the filter SkillType
    ''' = 2. Any other value must not be Nothing, because GetSectorId trims it.
    ''' </summary>
    Public Function Skills(skillType As Integer, sector As String) As DataView
        Dim dv As New DataView(dtSkills)
        If sector = "*" Then
            dv.RowFilter = String.Format("SkillType = {0}", skillType)
        Else
            Dim sectorId As String = GetSectorId(sector)
            ' The placeholders are numbered out of order, {1} for skillType and {0} for sectorId.
            ' Sector id 5 with type 3 gives SkillType = 3 AND SectorId = '5'. An unknown sector
            ' makes sectorId Nothing, which formats as SectorId = '' and matches only rows whose
            ' id is an empty string.
            dv.RowFilter = String.Format("SkillType = {1} AND SectorId = '{0}'", sectorId, skillType)
        End If


        Return dv
    End Function


    Public Function Sectors() As DataView
        Return New DataView(dtSectors) With {
            .RowStateFilter = DataViewRowState.CurrentRows,
            .Sort = "Sector ASC"
        }
    End Function

    ''' <summary>
    ''' The name is trimmed and its apostrophes doubled before filtering. The method returns the
    ''' first column of the first match, or Nothing when no sector has that name. The temporary view
    ''' is disposed on both paths.
    ''' </summary>
    Public Function GetSectorId(sector As String) As String
        Dim sectors As New DataView(dtSectors) With {.RowFilter = $"Sector = '{sector.Trim.Replace("'", "''")}'"}
        If sectors.Count = 0 Then
            sectors.Dispose()
            Return Nothing
        Else
            Dim id As String = CStr(sectors.Item(0)(0))
            sectors.Dispose()
            Return id
        End If
    End Function

    Public Function Locations() As DataView
        Return New DataView(dtLocations) With {
            .Sort = "Location ASC"
        }
    End Function

    Public Function Sublocations() As DataView
        Return New DataView(dsDataSet1.Tables("Sublocations")) With {
            .Sort = "Sublocation ASC"
        }
    End Function

    Public Function Currencies() As DataView

        ' No Sort is set, so currencies keep their table order.
        Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types"))
        dv.RowFilter = "TypeIdentifier = 8"
        Return dv

    End Function


    ''' <summary>
    ''' This keeps the dtSettings rows for setting Id 35 whose BoolValue1 is true.
    ''' </summary>
    Public Function GetMandatoryFields() As DataView
        Return New DataView(dtSettings) With {
            .RowFilter = "Id = 35 AND BoolValue1='True'"
        }
    End Function

    Public Function GetClearances() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Certificates"))
    End Function

    Public Function CallBackDescriptors() As DataView
        Return New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Status")) With {
            .RowFilter = "StatusType = 7"
        }
    End Function

    ''' <summary>
    ''' The method returns Nothing when no Disciplines table is loaded, so callers must check for it
    ''' before binding.
    ''' </summary>
    Public Function Disciplines() As DataView
        If CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Contains("Disciplines") = False Then Return Nothing
        Return New DataView(CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Item("Disciplines")) With {
            .RowStateFilter = DataViewRowState.CurrentRows
        }
    End Function

End Class
