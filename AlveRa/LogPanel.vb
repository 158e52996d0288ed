''' <summary>
''' The log of a record: the LogItems rows of the active document's data set for the item it shows,
''' newest first. The mode given to New says which item it follows: 0 the contact opened or clicked,
''' 1 the vacancy, 2 the company, 3 the company with its contacts' logs (LogItems.CompanyId), 9 the
''' contact or company clicked in a list. In the call-back diary (a DiaryBEDO data object) it follows
''' the contact the diary opens. Rows fetched into the table later show up by themselves; a
''' double-click opens the entry.
''' </summary>
Public Class LogPanel
    Private Datasource As BusinessComponent
    Private Diary As DiaryBEDO
    Private logView As DataView
    Private mode As Integer
    Private itemId As String = ""

    Public Sub New(logMode As Integer)
        InitializeComponent()
        mode = logMode
        Dim dataObject As Object = RSObjectModel.Application.ActiveDocument.DataObject
        Dim ds As DataSet
        If TypeOf dataObject Is DiaryBEDO Then
            Diary = CType(dataObject, DiaryBEDO)
            ds = Diary.GetDataSet
            AddHandler Diary.OnOpenContact, AddressOf OnContact
        Else
            Datasource = CType(dataObject, BusinessComponent)
            ds = Datasource.GetDataSet
            Select Case mode
                Case 0
                    AddHandler Datasource.OnOpenContact, AddressOf OnContact
                    AddHandler Datasource.OnContactClicked, AddressOf OnContact
                    AddHandler Datasource.OnClearContact, AddressOf ClearList
                Case 1
                    AddHandler Datasource.OnOpenVacancy, AddressOf OnContact
                    AddHandler Datasource.OnVacancyClicked, AddressOf OnContact
                    AddHandler Datasource.OnClearVacancy, AddressOf ClearList
                Case 2, 3
                    AddHandler Datasource.OnOpenCompany, AddressOf OnContact
                    AddHandler Datasource.OnCompanyClicked, AddressOf OnContact
                    AddHandler Datasource.OnClearCompany, AddressOf ClearList
                Case Else
                    AddHandler Datasource.OnContactClicked, AddressOf OnContact
                    AddHandler Datasource.OnCompanyClicked, AddressOf OnContact
            End Select
        End If
        logView = New DataView(ds.Tables("LogItems")) With {.Sort = "LogDate DESC"}
        ClearList()
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = logView
    End Sub

    ''' <summary>
    ''' Shows the log of the given item (a contact, or the vacancy or company the mode follows).
    ''' </summary>
    Public Sub OnContact(ByVal Id As String)
        itemId = If(Id, "")
        ReShow()
    End Sub

    Public Sub ClearList()
        itemId = ""
        logView.RowFilter = "LogItemId IS NULL"
    End Sub

    ''' <summary>
    ''' Applies the item's filter again, e.g. after its logs were merged into the table.
    ''' </summary>
    Public Sub ReShow()
        If itemId = "" Then
            ClearList()
            Exit Sub
        End If
        Dim id As String = itemId.Replace("'", "''")
        Dim filter As String = String.Format("ItemId = '{0}'", id)
        If mode = 3 AndAlso logView.Table.Columns.Contains("CompanyId") Then filter &= String.Format(" OR CompanyId = '{0}'", id)
        logView.RowFilter = filter
        DataGridView1.Refresh()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Try
            Dim row As DataRowView = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)
            Dim entry As Form = CType(RSObjectModel.Application.Factory.GetLogItem2(row("LogItemId").ToString, False, row("Subject").ToString), Form)
            entry.ShowDialog()
            entry.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' The diary outlives this panel, so its handler goes with the panel.
    Private Sub LogPanel_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Diary IsNot Nothing Then RemoveHandler Diary.OnOpenContact, AddressOf OnContact
    End Sub
End Class
