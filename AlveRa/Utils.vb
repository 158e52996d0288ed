' Shared drawing helper that builds a rectangle outline with rounded corners as a GraphicsPath. It
' traces clockwise from the top edge through each corner arc. GraphicsPath joins consecutive
' segments with connecting lines.
Imports System.Runtime.InteropServices

' For operations on graphics, paths, ... mainly used while drawing 

Public NotInheritable Class Utils

    ''' <summary>
    ''' A private constructor, together with NotInheritable, means the class is used only through
    ''' its shared members.
    ''' </summary>
    Private Sub New()

    End Sub


    ''' <summary>
    ''' Each arc sits in a 2*radius square in one corner. For rect (0,0,100,50) and radius 10, the
    ''' top edge runs from x 10 to 90, then the top-right arc starts at 270 degrees and sweeps 90
    ''' inside the box x 80 to 100, y 0 to 20. The path is not closed here.
    ''' </summary>
    Public Shared Function CreateRoundedRectPath(ByVal rect As Rectangle, ByVal radius As Integer) As _
       System.Drawing.Drawing2D.GraphicsPath

        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        path.AddLine(rect.Left + radius, rect.Top, rect.Right - radius, rect.Top)
        path.AddArc(rect.Right - (2 * radius), rect.Top, radius * 2, radius * 2, 270, 90)
        path.AddLine(rect.Right, rect.Top + radius, rect.Right, rect.Bottom - radius)
        path.AddArc(rect.Right - (radius * 2), rect.Bottom - (radius * 2), radius * 2, radius * 2, 0, 90)
        path.AddLine(rect.Right - (2 * radius), rect.Bottom, rect.Left + radius, rect.Bottom)
        path.AddArc(rect.Left, rect.Bottom - (2 * radius), 2 * radius, 2 * radius, 90, 90)
        path.AddLine(rect.Left, rect.Bottom - radius, rect.Left, rect.Top + radius)
        path.AddArc(rect.Left, rect.Top, 2 * radius, 2 * radius, 180, 90)
        Return path
    End Function
    

End Class
