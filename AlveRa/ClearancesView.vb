' Shows a list of Certification objects as cards in a DevExpress grid, where users can add, edit
' and delete them. The constructor or SetData binds one list both to the grid and to
' Certifications1. Every later action maps the selected card back to that list by data source row
' index, so the two must stay the same list. Load hides internal columns and formats dates, and
' the draw handlers set card captions and blank out empty dates.
Imports DevExpress.XtraGrid

Public Class ClearancesView


    ''' <summary>
    ''' The constructor and SetData assign this, and the lookups by index assume it is the grid's current data
    ''' source.
    ''' </summary>
    Dim Certifications1 As List(Of Certification)
    Public Sub New(certs As List(Of Certification))
        ' This call is required by the designer.
        InitializeComponent()

        Certifications1 = certs
        ' The grid and the field share one list object, and List raises no change events, so code
        ' that changes the list calls RefreshData afterwards.
        GridControl1.DataSource = certs

        GridControl1.Show()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ClearancesView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' These are identifier and bookkeeping fields. Certificate is hidden here because the
        ' caption handler shows it as the card title instead.
        CardView1.Columns("CertificateId").Visible = False
        CardView1.Columns("CertificationId").Visible = False
        CardView1.Columns("ContactId").Visible = False
        CardView1.Columns("Certificate").Visible = False
        CardView1.Columns("HasChanges").Visible = False
        CardView1.Columns("RegDate").Visible = False
        CardView1.Columns("IssuerReference").Visible = False
        CardView1.Columns("ValidFromDate").Visible = False
        CardView1.Columns("Lastupdate").Visible = True

        ' Each date column uses the same pattern: a two-digit day, an abbreviated month name and a
        ' four-digit year.
        CardView1.Columns("AppliedForDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("AppliedForDate").DisplayFormat.FormatString = "dd MMM yyyy"

        CardView1.Columns("IssueDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("IssueDate").DisplayFormat.FormatString = "dd MMM yyyy"

        CardView1.Columns("ExpiryDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("ExpiryDate").DisplayFormat.FormatString = "dd MMM yyyy"

        CardView1.Columns("CheckedDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("CheckedDate").DisplayFormat.FormatString = "dd MMM yyyy"

        CardView1.Columns("ReminderDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("ReminderDate").DisplayFormat.FormatString = "dd MMM yyyy"

        CardView1.Columns("Lastupdate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        CardView1.Columns("Lastupdate").DisplayFormat.FormatString = "dd MMM yyyy"
    End Sub

    ''' <summary>
    ''' The new list replaces the old one, so later edits and deletes act on it.
    ''' </summary>
    Public Sub SetData(certs As List(Of Certification))
        Certifications1 = certs
        GridControl1.DataSource = certs
        GridControl1.Show()
    End Sub

    ''' <summary>
    ''' The item joins the list and gets its ContactId before the dialog opens. IsNew tells the
    ''' editor it is a new record, and RefreshData then shows the new card.
    ''' </summary>
    Public Sub AddClearance(c As Certification, contactId As String)
        Certifications1.Add(c)
        c.ContactId = contactId
        Dim frm As New EditClearance(c)
        frm.IsNew = True
        frm.ShowDialog()
        frm.Dispose()
        CardView1.RefreshData()
    End Sub

    Public Sub DeleteSelected()
        ' Only the first selected card is used, even when several are selected.
        If CardView1.SelectedRowsCount = 0 Then Return
        Dim rows = CardView1.GetSelectedRows
        ' The view's row handle can differ from the list position after sorting or filtering, so
        ' it is converted to a Certifications1 index.
        Dim row = CardView1.GetDataSourceRowIndex(rows(0))

        Dim _clearance = Certifications1.Item(row)
        If MessageBox.Show(String.Format("Are you sure you want to delete the {0} clearance?", _clearance.Certificate), _
            "Delete", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Return

        ' Single quotes in the id are doubled so it stays inside the SQL literal. If SQLNonQuery
        ' throws, the list removal below is never reached.
        Dim SQL = String.Format("Delete From Certifications Where CertificationId='{0}'", _clearance.CertificationId.Replace("'", "''"))
        RRdata.DataSave.SQLNonQuery(SQL)
        Certifications1.Remove(_clearance)
        CardView1.RefreshData()
    End Sub

    Private Sub CardView1_CustomDrawCardCaption(sender As Object, e As DevExpress.XtraGrid.Views.Card.CardCaptionCustomDrawEventArgs) Handles CardView1.CustomDrawCardCaption
        Dim certificate As String = CType(sender, DevExpress.XtraGrid.Views.Card.CardView).GetRowCellDisplayText(e.RowHandle, "Certificate")
        CType(e.CardInfo, DevExpress.XtraGrid.Views.Card.ViewInfo.CardInfo).CaptionInfo.CardCaption = certificate
    End Sub

    Private Sub CardView1_DoubleClick(sender As Object, e As EventArgs) Handles CardView1.DoubleClick
        ' Users who are not administrators get a message, and no dialog opens.
        If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Then
            MessageBox.Show("You do not have permission to edit clearances")
            Return
        End If

        Dim rows = CType(sender, DevExpress.XtraGrid.Views.Card.CardView).GetSelectedRows
        If rows.Length = 0 Then Return
        Dim row As Integer = CType(sender, DevExpress.XtraGrid.Views.Card.CardView).GetDataSourceRowIndex(rows(0))
        Dim _clearance = Certifications1.Item(row)
        Dim frm As New EditClearance(_clearance)
        frm.ShowDialog()
        frm.Dispose()
        ' Only the edited card is redrawn, since the list itself is unchanged.
        CardView1.RefreshRow(rows(0))
    End Sub

    Private Sub CardView1_CustomDrawCardFieldValue(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles CardView1.CustomDrawCardFieldValue
        ' Any column whose name contains "date" in any case is matched. A value whose text equals
        ' DateTime.MinValue in this format is drawn transparent, so an unset date looks blank.
        If e.Column.FieldName.ToLower.Contains("date") _
        AndAlso e.CellValue.ToString = "01/01/0001 00:00:00" Then
            e.Appearance.ForeColor = Color.Transparent
        End If
    End Sub
End Class
