' Gives DataGridView rows a custom-painted header. WeekRow puts a WeekRowHeaderCell in place of
' the default header cell when it is built. That cell's Paint fills a horizontal gradient and
' draws inner border lines and outer divider lines, taking every color from CalendarColors. Each
' of the two stages runs only when its flag is set in paintParts, so the grid can ask for
' background and border separately.
Imports System.Drawing.Drawing2D

Public Class WeekRow
    Inherits DataGridViewRow

#Region "Constructors"

    Public Sub New()
        ' Replacing the header cell in the constructor means any row built as a WeekRow paints its
        ' header with the custom cell and not the grid's default.
        Me.HeaderCell = New WeekRowHeaderCell
    End Sub

#End Region

End Class

Public Class WeekRowHeaderCell
    Inherits DataGridViewRowHeaderCell

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Overridden Methods"

    ''' <summary>
    ''' MyBase.Paint is never called, so only the gradient and lines below appear in the header; the
    ''' default content the base cell would draw is left out.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)

        Dim borderRect As New Rectangle(cellBounds.Left, cellBounds.Top + 1, cellBounds.Width - 2, cellBounds.Height - 3)

        ' paintParts is a flags value, so And keeps only the Background bit, and any nonzero
        ' result means the grid asked for the background.
        If CBool((paintParts And DataGridViewPaintParts.Background)) Then
            Using backBrush As New LinearGradientBrush(cellBounds, CalendarColors.HeaderCellBackColorLight, CalendarColors.HeaderCellBackColorDark, LinearGradientMode.Horizontal)
                graphics.FillRectangle(backBrush, cellBounds)
            End Using
        End If

        If CBool((paintParts And DataGridViewPaintParts.Border)) Then
            Using pen As New Pen(CalendarColors.HeaderCellInnerBorderColor)
                ' Inner lines sit one pixel in from each side. For a cell with Left 0 and Width
                ' 40, Right is 40, so the inner lines fall at x 1 and x 38 and the outer dividers
                ' at x 0 and x 39; Bottom - 1 keeps every line inside the cell, since Bottom is
                ' one past the last row of pixels.
                graphics.DrawLine(pen, cellBounds.Left + 1, cellBounds.Top, cellBounds.Left + 1, cellBounds.Bottom - 1)
                graphics.DrawLine(pen, cellBounds.Right - 2, cellBounds.Top, cellBounds.Right - 2, cellBounds.Bottom - 1)

                ' The drawing of the middle line(s) is under condition to make selection better.
                If rowIndex = 0 Then
                    ' Later rows get no top inner line, so the edge between stacked headers is the
                    ' divider drawn at the bottom of the row above.
                    graphics.DrawLine(pen, cellBounds.Left + 1, cellBounds.Top, cellBounds.Right - 2, cellBounds.Top)
                End If
            End Using

            ' The outer dividers are drawn after the inner lines, in their own border color, so
            ' they frame the cell on the left, right and bottom.
            Using divpen As New Pen(CalendarColors.HeaderCellBorderColor)
                ' Divider lines
                ' vertical
                graphics.DrawLine(divpen, cellBounds.Left, cellBounds.Top, cellBounds.Left, cellBounds.Bottom - 1)
                ' last vertical
                graphics.DrawLine(divpen, cellBounds.Right - 1, cellBounds.Top, cellBounds.Right - 1, cellBounds.Bottom - 1)
                ' horizontal
                graphics.DrawLine(divpen, cellBounds.Left, cellBounds.Bottom - 1, cellBounds.Right - 1, cellBounds.Bottom - 1)
            End Using
        End If
    End Sub

#End Region

End Class
