''' <summary>
''' Holds one search's settings as public fields with defaults, covering the table and text to
''' search, how results combine, ownership, and save and change state.
''' </summary>
Public Class Search

    Public Sub New()

    End Sub

    Public Enum SearchState
        Unchanged
        Added
        Updated
        Deleted
    End Enum

    Public Name As String
    Public SearchId As String
    Public SearchTable As String
    Public SearchFor As String
    Public ClearResults As Boolean = True
    Public ResultsOperator As String = "AND"
    Public SearchString As String = ""
    Public DefaultSearchOperator As String = " OR "
    Public IncludePlaced As Boolean = False
    Public ResultsCount As Integer = -1
    Public Access As String = "Private"
    ''' <summary>
    ''' Set from RRdata.sLogInName when each instance is created.
    ''' </summary>
    Public Originator As String = RRdata.sLogInName
    Public Description As String = ""
    ''' <summary>
    ''' Stores a SearchState value as an Integer, starting at Unchanged.
    ''' </summary>
    Public State As Integer = SearchState.Unchanged
    Public SaveSearch As Boolean = False
    Public TeamCode As String = ""
End Class
