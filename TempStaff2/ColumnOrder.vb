''' <summary>
''' Puts grid columns in order under Mono as .NET does: Mono gives a column the DisplayIndex asked and
''' sorts all by it, so a column set to an index another holds lands either side of that one. Each
''' column is placed just after the one before it instead.
''' </summary>
Friend Module ColumnOrder
    ''' <summary>
    ''' Places the named columns, in turn, just after the column named first.
    ''' </summary>
    Friend Sub PlaceAfter(ByVal grid As DataGridView, ByVal first As String, ByVal ParamArray names As String())
        Dim previous As String = first
        For Each name As String In names
            grid.Columns(name).DisplayIndex = grid.Columns(previous).DisplayIndex + 1
            previous = name
        Next
    End Sub
End Module
