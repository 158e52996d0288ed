' Paints each row header as usual, then draws the row's one-based number in red over it. For
' example, rowIndex 0 shows "1", and drawing after MyBase keeps the number on top of the header
' background.
Imports System.Windows.Forms

Public Class DataGridViewNumberedRow
    Inherits DataGridViewRow

    Protected Overrides Sub PaintHeader(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, rowBounds As System.Drawing.Rectangle, rowIndex As Integer, rowState As System.Windows.Forms.DataGridViewElementStates, isFirstDisplayedRow As Boolean, isLastVisibleRow As Boolean, paintParts As System.Windows.Forms.DataGridViewPaintParts)
        MyBase.PaintHeader(graphics, clipBounds, rowBounds, rowIndex, rowState, isFirstDisplayedRow, isLastVisibleRow, paintParts)
        graphics.DrawString(CStr(rowIndex + 1), SystemFonts.MenuFont, Brushes.Red, rowBounds)
    End Sub
End Class
