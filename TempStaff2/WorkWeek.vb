''' <summary>
''' Weeks run Monday to Sunday and are named by their Sunday, the week ending. The day columns of
''' the week grids are named Mon to Sun.
''' </summary>
Public Class WorkWeek

    Private Shared ReadOnly dayNames() As String = {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}

    ''' <summary>
    ''' The Sunday on or after the date, without its time; Wednesday the 10th gives Sunday the 14th.
    ''' </summary>
    Public Function GetWeekEnding(ByVal dt As DateTime) As DateTime
        Return dt.Date.AddDays((7 - CInt(dt.DayOfWeek)) Mod 7)
    End Function

    ''' <summary>
    ''' The column name of day i of the week, 0 being Monday.
    ''' </summary>
    Public Function GetColumnHeader(ByVal i As Integer) As String
        Return dayNames(i)
    End Function

    ''' <summary>
    ''' The date a day column stands for in the given week; "Mon" of the week ending the 14th is the
    ''' 8th. Any other column gives no date (Nothing), which the week grids test for.
    ''' </summary>
    Public Function GetCellDate(ByVal columnName As String, ByVal weekEnding As DateTime) As DateTime
        Dim index As Integer = Array.IndexOf(dayNames, columnName)
        If index < 0 Then Return Nothing
        Return weekEnding.Date.AddDays(index - 6)
    End Function

End Class
