' Lists a contact's calls and call backs in the diary, from 90 days ago onward including future
' entries, and lets the user open one, delete one or delete all. The constructor fetches matching
' diary rows from the data server and merges them into the shared diary table. It sets
' DialogResult to Cancel when nothing is found and to OK otherwise. Load looks up the contact's
' name, builds a sorted DataView over the shared table and fills the ListView from it. The view's
' ListChanged event then refills the list after every edit or delete.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class ContactCalls
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by Style; while Nothing, OnPaintBackground falls back to the default background.
    ''' </summary>
    Dim fillBrush As LinearGradientBrush

    Private Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim sContactId As String
    Dim sName As String
    Dim dvCallBacks As DataView
    Dim dtDiary As DataTable
    ''' <summary>
    ''' One cutoff, today minus 90 days, used by both the server query and the view's RowFilter, so
    ''' the two select the same window.
    ''' </summary>
    Dim startDate As DateTime

    Public Sub New(Id As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet()
        sContactId = Id
        ' Clone copies only the schema, so dtDiary starts empty and holds just the rows fetched
        ' below.
        dtDiary = RRdata.DiaryData.GetDataSet.Tables("DiaryTable").Clone
        startDate = DateTime.Today.AddDays(-90)

        ' The thread culture is en-US only while the query runs and is restored straight after it.
        System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ' {0} is the contact id with each single quote doubled, so O'Neil becomes O''Neil and
        ' stays inside the string literal. {1} is the start date. Type 3 is a call and Type 4 a
        ' call back, matching ShowList.
        Dim DT = RRdata.DataServer.SelectFromTable("DiaryTable", String.Format("ItemDate >= '{1}T00:00:00' AND (Type = 3 OR Type = 4) AND ContactId = '{0}'", Replace(sContactId, "'", "''"), startDate.ToString("yyyy-MM-dd")))
        ' Force modification flag to false else Update will try to update the record
        DT.AcceptChanges()
        dtDiary.Merge(DT)
        DT.Dispose()
        System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        ' With no rows the form reports Cancel, so a caller can check DialogResult before showing
        ' it.
        If dtDiary.Rows.Count = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If
        ' Once merged into the shared table, the rows are visible to the DataView built in Load.
        ' AcceptChanges above leaves them Unchanged rather than Added.
        RRdata.DiaryData.GetDataSet.Tables("DiaryTable").Merge(dtDiary)
        dtDiary.Dispose()
        DialogResult = DialogResult.OK

    End Sub

    Private Sub ContactCalls_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        e.Cancel = True ' Stops form being disposed by Screens.ShowDialog and crashing
        If dvCallBacks IsNot Nothing Then dvCallBacks.Dispose()
        Datasource = Nothing
        e.Cancel = False

    End Sub

    Private Sub ContactCalls_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try

            ListView1.MultiSelect = True
            ListView1.View = View.Details
            ListView1.SmallImageList = ImageList1

            ' Find needs Contacts to have a primary key. An unknown contact stops Load here,
            ' leaving the list empty and the view without a handler.
            Dim dr As DataRow = dsData.Tables("Contacts").Rows.Find(sContactId)
            If dr Is Nothing Then Return

            sName = CType(dr("DisplayName"), String)


            dvCallBacks = New DataView(RRdata.DiaryData.GetDataSet.Tables("DiaryTable"))
            ' CurrentRows drops deleted rows from the view. That is why MenuItem4's loop ends and
            ' why a deleted row vanishes from the list.
            dvCallBacks.RowStateFilter = DataViewRowState.CurrentRows
            ' Compares ItemDate with a bare date string, so the cutoff falls at midnight like the
            ' server query.
            dvCallBacks.RowFilter = String.Format("ItemDate >= '{1}' AND (Type = 3 OR Type = 4) AND ContactId = '{0}'", Replace(sContactId, "'", "''"), startDate.ToString("yyyy-MM-dd"))   ' Calls and Call Backs (for any time, including future)
            dvCallBacks.Sort = "ItemDate DESC"

            If dvCallBacks.Count = 0 Then Return

            ' Called directly so the columns are sized before the first fill.
            ListView1_Resize(Me, Nothing)

            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Style(RSObjectModel.Application.UIStyle)

            ShowList()
            ' Subscribed after the first fill. From here on, every change seen by the view
            ' rebuilds the list.
            AddHandler dvCallBacks.ListChanged, AddressOf Listchanged

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub ShowList()

        Try

            ListView1.Items.Clear()
            If dvCallBacks.Count = 0 Then Return

            Dim i As Integer
            i = 0
            Dim dr As DataRowView
            ' Items are added in view order, so item i matches view row i. The selection handlers
            ' and menu items rely on this when they index dvCallBacks by list position.
            For Each dr In dvCallBacks
                ' Call backs get image 0 from ImageList1; plain calls get no image.
                If dr("Type") = 4 Then ' Call Back
                    ListView1.Items.Add("", 0)
                Else   ' Call
                    ListView1.Items.Add("")
                End If
                ' Shown as day, abbreviated month and two-digit year.
                ListView1.Items(i).SubItems.Add(CDate(dr("ItemDate")).ToString("dd MMM yy"))
                ListView1.Items(i).SubItems.Add(dr("Time").ToString)
                ListView1.Items(i).SubItems.Add(dr("Username"))
                i += 1
            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        Try

            Dim sel As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If sel.Count = 0 Then Return

            ' Only the first selected index is used, even though MultiSelect is on.
            TextBox2.Text = dvCallBacks(sel(0))("Text")


        Catch
        End Try

    End Sub

    Protected Sub Listchanged(ByVal sender As Object, ByVal args As ListChangedEventArgs)

        Try
            ShowList()
        Catch
        End Try

    End Sub

    Private Sub Style(ByVal Style As String)
        ' The brush is built from the client rectangle as it is now and is not rebuilt on resize.
        If Style.StartsWith("O") Then
            Me.fillBrush = New LinearGradientBrush(Me.ClientRectangle, Color.FromArgb(-4665867), System.Drawing.Color.Lavender, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        Else
            Me.fillBrush = New LinearGradientBrush(Me.ClientRectangle, SystemColors.Control, SystemColors.ControlLight, LinearGradientMode.Vertical)
        End If
    End Sub

    Protected Overloads Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)

        Dim g As Graphics = pevent.Graphics
        Dim p As New Pen(Color.DimGray)

        Try
            If fillBrush IsNot Nothing Then g.FillRectangle(fillBrush, 0, 0, ClientSize.Width, ClientSize.Height) Else MyBase.OnPaintBackground(pevent)
            ' Fills the background in the theme color

            Dim rec1 As New Rectangle
            ' The header panel spans the width less 3 pixels on each side. The panels below sit at
            ' fixed coordinates and do not follow resizing.
            rec1 = NewRectangle(3, 3, ClientSize.Width - 6, 75)
            Dim oval As GraphicsPath = Utils.CreateRoundedRectPath(rec1, 15)
            Dim panelBrush As New LinearGradientBrush(rec1, Color.LightSteelBlue, System.Drawing.Color.Lavender, LinearGradientMode.Horizontal)
            g.FillPath(panelBrush, oval)
            panelBrush.Dispose()
            oval.Dispose()

            Dim rec2 As New Rectangle
            rec2 = NewRectangle(28, 107, 286, 298)
            Dim oval2 As GraphicsPath = Utils.CreateRoundedRectPath(rec2, 15)
            panelBrush = New LinearGradientBrush(rec2, Color.GhostWhite, System.Drawing.Color.GhostWhite, LinearGradientMode.Horizontal)
            g.FillPath(panelBrush, oval2)
            panelBrush.Dispose()
            oval2.Dispose()

            Dim rec3 As New Rectangle
            rec3 = NewRectangle(355, 106, 346, 100)
            Dim oval3 As GraphicsPath = Utils.CreateRoundedRectPath(rec3, 15)
            panelBrush = New LinearGradientBrush(rec3, Color.GhostWhite, System.Drawing.Color.GhostWhite, LinearGradientMode.Horizontal)
            g.FillPath(panelBrush, oval3)
            panelBrush.Dispose()
            oval3.Dispose()

            Dim rec4 As New Rectangle
            rec4 = NewRectangle(355, 236, 346, 170)
            Dim oval4 As GraphicsPath = Utils.CreateRoundedRectPath(rec4, 15)
            panelBrush = New LinearGradientBrush(rec4, Color.GhostWhite, System.Drawing.Color.GhostWhite, LinearGradientMode.Horizontal)
            g.FillPath(panelBrush, oval4)
            panelBrush.Dispose()
            oval4.Dispose()

            Dim font1 As New Font("Microsoft Sans Serif", 11, FontStyle.Bold, GraphicsUnit.Point, 0)
            Dim font2 As New Font("Microsoft Sans Serif", 18, FontStyle.Regular, GraphicsUnit.Point, 0)
            g.DrawString(sName, font1, Brushes.DimGray, 20, 20)
            g.DrawString("All recent/future Call Backs", font2, Brushes.Red, 120, 30)
            font1.Dispose()
            font2.Dispose()

        Catch
        Finally
            p.Dispose()
        End Try

    End Sub

    Private Function NewRectangle(X As Integer, Y As Integer, W As Integer, H As Integer) As Rectangle
        Dim rec1 As Rectangle
        rec1 = New Rectangle
        rec1.Y = Y
        rec1.X = X
        rec1.Width = W
        rec1.Height = H
        Return rec1
    End Function
    Private Sub ListView1_Resize(sender As Object, e As EventArgs) Handles ListView1.Resize
        Try
            ' Columns 0 to 2 take a fixed 160, so the last column gets width minus 200. A
            ' 400-pixel list gives it 200.
            Dim w = ListView1.Width - 40
            ListView1.Columns(0).Width = 20
            ListView1.Columns(1).Width = 80
            ListView1.Columns(2).Width = 60
            ListView1.Columns(3).Width = w - 160
        Catch
        End Try
    End Sub

    Private Sub MenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem1.Click
        Try
            Dim sel As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If sel.Count = 0 Then Return

            ' Passes column 0 of the selected row to DiaryEntry. Any changes it makes to the
            ' shared table reach the list through ListChanged.
            Dim ide = New DiaryEntry(dvCallBacks(sel(0))(0), False)
            ide.ShowDialog()
            ide.Dispose()
        Catch
        End Try
    End Sub

    Private Sub MenuItem3_Click(sender As Object, e As EventArgs) Handles MenuItem3.Click
        Try
            Dim sel As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If sel.Count = 0 Then Return

            ' Marks the row deleted in the shared diary table. The view drops it and ListChanged
            ' refills the list.
            dvCallBacks(sel(0)).Delete()
        Catch
        End Try
    End Sub

    Private Sub MenuItem4_Click(sender As Object, e As EventArgs) Handles MenuItem4.Click
        ' Delete all call backs
        Try
            ' Each Delete removes row 0 from the view, so the loop ends once the view is empty. An
            ' exception stops it partway without notice.
            While dvCallBacks.Count <> 0
                dvCallBacks(0).Delete()
            End While
        Catch

        End Try
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        ' A double click does the same as the first menu item.
        MenuItem1_Click(Me, Nothing)
    End Sub

End Class
