' A Windows Forms form shows the active contact's employment rows in a grid and lets the user add,
' open, delete, or jump to the company of the selected row. The constructor takes the
' BusinessComponent from the active document. Load builds an EmploymentsVM on it, and GetData
' queries through that view model and rebinds the grid. The add and delete buttons write straight
' to the Employments table with SQL and then call GetData again so the grid matches the table. The
' view model keeps the last queried table and contact id, from which it builds Employment objects
' that raise PropertyChanged for most of their properties.
Imports System.ComponentModel
Imports Microsoft.Office.Interop

Public Class Employments

#Region "    EMPLOYMENTS - List of employment for the selected contact"
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    ''' <summary>
    ''' Read once in Load from the component's ActiveContact; used for every reload and as the
    ''' ContactId of new rows.
    ''' </summary>
    Dim contactId As String
    Dim EmploymentsVModel As EmploymentsVM

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' CType throws if the active document's data object is not a BusinessComponent, so the
        ' form cannot be built without one.
        Datasource =
            CType(RSObjectModel.Application.ActiveDocument.DataObject,
            BusinessComponent)
        dsData = Datasource.GetDataSet()
        Datasource.RegisterForClose(Me)

    End Sub
    Private Sub Employments_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The view model must exist before GetData runs at the end of Load.
        EmploymentsVModel = New EmploymentsVM(Datasource)

        contactId = Datasource.ActiveContact

        With DataGridView1
            .BackgroundColor = Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowDrop = False

            .DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
        End With

        ' Called after the styling so the generated columns pick up the grid defaults before
        ' widths are set.
        GetData()

    End Sub
    ''' <summary>
    ''' Re-queries through the view model and rebinds. If EmploymentData is Nothing, the grid keeps
    ''' whatever it was bound to before.
    ''' </summary>
    Private Sub GetData()

        EmploymentsVModel.GetEmployments(contactId)
        If EmploymentsVModel.EmploymentData Is Nothing Then Exit Sub
        BindingSource1.DataSource = EmploymentsVModel.EmploymentData
        DataGridView1.DataSource = BindingSource1
        With DataGridView1
            ' Column lookups by name depend on the select list in EmploymentsVM.GetEmployments; a
            ' missing name returns Nothing and the next member access throws.
            .Columns("EmploymentId").Visible = False
            .Columns("CompanyId").Visible = False
            .Columns("StartDate").Width = 80
            .Columns("EndDate").Width = 80
            .Columns("Currency").Width = 60
            .Columns("Salary").Width = 70
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Opens the details dialog for the selected row, then releases it and reloads so any saved
    ''' edits appear in the grid.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick

        If DataGridView1.SelectedRows.Count <> 0 Then
            Dim row As Integer
            ' The grid row index is used as an index into BindingSource1, because the grid is
            ' bound directly to it.
            row = DataGridView1.SelectedRows(0).Index

            Dim EmploymentDetails As New EmploymentDetails(EmploymentsVModel,
                                                           BindingSource1(row)("EmploymentId").ToString)
            EmploymentDetails.ShowDialog()
            EmploymentDetails.CloseDown()
            EmploymentDetails.Dispose()

            GetData()

        End If
    End Sub
#End Region

#Region "    CLOSE DOWN"
    Public Sub CloseDown()

        ' Detaches the handler that the Handles clause attached, then drops the form's references.
        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
        EmploymentsVModel = Nothing
        dsData = Nothing
        Datasource = Nothing
        BindingSource1 = Nothing

    End Sub
#End Region

#Region "   TOOLBAR - Add a new employment record"
    ''' <summary>
    ''' Inserts a stub row holding only the new key and the contact, then opens the details dialog
    ''' on it. Quotes are doubled so a value such as O'Neil becomes O''Neil inside the SQL literal.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

        Dim employmentId As String = RSObjectModel.Application.Factory.GetStringKey
        Dim sqlAdd As String = "Insert Into Employments (EmploymentId, ContactId) Values('{0}','{1}')"
        sqlAdd = String.Format(sqlAdd, Replace(employmentId, "'", "''"), Replace(contactId, "'", "''"))
        RRdata.DataSave.SQLNonQuery(sqlAdd)

        ' Reloads so the view model's table already contains the stub row when the dialog receives
        ' its id.
        GetData()

        Dim EmploymentDetails As New EmploymentDetails(EmploymentsVModel, employmentId)
        Dim rtn As DialogResult = EmploymentDetails.ShowDialog()

        ' Only a Cancel result removes the stub; any other dialog result keeps the row.
        If rtn = DialogResult.Cancel Then RRdata.DataSave.SQLNonQuery(String.Format("Delete From Employments Where EmploymentId='{0}'", Replace(employmentId, "'", "''")))

        GetData()

        EmploymentDetails.CloseDown()
        EmploymentDetails.Dispose()

    End Sub
#End Region

#Region "   TOOLBAR - DELETE an employment record"
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click

        Dim sqlStr As String = "Delete From Employments Where EmploymentId='{0}'"
        ' With no selected row there is nothing to delete, so the confirmation is never shown.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        If MessageBox.Show("Are you sure you want to delete the selected record ?", "Delete", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        Else
            Dim row As Integer
            row = DataGridView1.SelectedRows(0).Index
            RRdata.DataSave.SQLNonQuery(String.Format(sqlStr, Replace(BindingSource1(row)("EmploymentId").ToString, "'", "''")))
            GetData()
        End If
    End Sub

    ''' <summary>
    ''' Opens the company form for the selected row only when both the company name and its id are
    ''' non-empty. DBNull.ToString yields an empty string, so null columns count as empty. The
    ''' non-short-circuit And evaluates both lookups.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If DataGridView1.SelectedRows.Count <> 0 Then

            Dim sIndex As Integer
            sIndex = DataGridView1.SelectedRows(0).Index

            Try
                If BindingSource1(sIndex)("Company").ToString <> "" And
                    BindingSource1(sIndex)("CompanyId").ToString <> "" Then
                    RRdata.DisplayForms.ShowForm(
                        GetType(Company2),
                        BindingSource1(sIndex)("Company").ToString,
                        BindingSource1(sIndex)("CompanyId").ToString)
                End If
            Catch ex As Exception
                ' Any failure in the lookup or while opening the form is shown in full rather than
                ' raised.
                MessageBox.Show(ex.ToString)
            End Try

        End If
    End Sub
#End Region

End Class

''' <summary>
''' Loads one contact's employment rows and turns a single row into an Employment object.
''' </summary>
Public Class EmploymentsVM

#Region "   EMPLOYMENT VIEW MODEL"
    ''' <summary>
    ''' Replaced on each successful query. It keeps the previous table when the contact lookup
    ''' fails.
    ''' </summary>
    Private dtEmploys As DataTable
    Private displayName1 As String

#End Region

#Region "   Properties"
    Private Datasource As BusinessComponent
    Private contactId As String

#End Region

    Private employmentObj1 As Employment

    Sub New(bedo As BusinessComponent)
        Datasource = bedo
    End Sub
    ''' <summary>
    ''' Declared without a type, so it returns Object. Callers get the DataTable through late
    ''' binding.
    ''' </summary>
    Public ReadOnly Property EmploymentData
        Get
            Return dtEmploys
        End Get
    End Property
    Public ReadOnly Property DisplayName
        Get
            Return displayName1
        End Get
    End Property
    Public ReadOnly Property EmploymentObj
        Get
            Return employmentObj1
        End Get
    End Property
    ''' <summary>
    ''' Stores the contact id before the lookup, so GetEmployObject uses it even when the contact is
    ''' not found and the table is left unchanged. Rows come back ordered by StartDate. The Finally
    ''' block restores the cursor on both success and exceptions.
    ''' </summary>
    Sub GetEmployments(ByVal Id As String)
        contactId = Id
        Try
            Cursor.Current = Cursors.WaitCursor
            ' A contact that the component cannot find ends the call silently, with no message.
            Dim contactRow As DataRow = Datasource.FindContact(Id)

            If contactRow Is Nothing Then Exit Sub

            displayName1 = contactRow("DisplayName").ToString
            Dim sqlStr As String = "Select EmploymentId, Company, CompanyId,StartDate, EndDate,JobTitle,Currency, Salary From Employments Where ContactId='{0}' Order By StartDate"

            dtEmploys = RRdata.DataServer.SQLQuery(String.Format(sqlStr, Replace(Id, "'", "''")))
        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Scans the loaded rows for the id and returns Nothing when nothing is loaded or no row
    ''' matches. The match also becomes the cached EmploymentObj.
    ''' </summary>
    Public Function GetEmployObject(employmentId As String) As Employment
        If dtEmploys Is Nothing Then Return Nothing

        For Each RowX As DataRow In dtEmploys.Rows
            ' Item(0) is EmploymentId because it is first in the select list. String.Equals
            ' compares ordinally and case-sensitively.
            If String.Equals(RowX.Item(0).ToString, employmentId) Then
                ' A null StartDate or EndDate becomes today's date, so an empty date in the table
                ' appears as today in the object. Details is not in the list query and is fetched
                ' separately per object.
                Dim employmentObj = New Employment With {
                        .EmploymentId = RowX.Item(0).ToString,
                        .ContactId = contactId,
                        .Company = RowX.Item("Company").ToString,
                        .CompanyId = RowX.Item("CompanyId").ToString,
                        .StartDate = If(RowX.IsNull("StartDate"), DateTime.Today, CDate(RowX.Item("StartDate"))), ' null cannot be cast to date assign today's date
                        .EndDate = If(Not RowX.IsNull("EndDate"), CDate(RowX.Item("EndDate")), DateTime.Today),
                        .JobTitle = RowX.Item("JobTitle").ToString,
                        .Salary = RowX.Item("Salary").ToString,
                        .Currency = RowX.Item("Currency").ToString,
                        .Details = RRdata.DataServer.GetItem("Employments", employmentId, "Details").ToString}

                employmentObj1 = employmentObj
                Return employmentObj

            End If
        Next

        Return Nothing

    End Function
End Class

''' <summary>
''' Holds one employment record for editing. Setters raise PropertyChanged with the property's name
''' for data binding, except EmploymentId and ContactId, which notify nothing.
''' </summary>
Public Class Employment
    Implements INotifyPropertyChanged

#Region "   EMPLOY - INotifyPropertyChanged implementation"
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler _
       Implements INotifyPropertyChanged.PropertyChanged
#End Region

    Private employmentId1 As String
    Private contactId1 As String
    Private company1 As String
    Private companyId1 As String
    ''' <summary>
    ''' Both dates default to today, matching the null handling in GetEmployObject.
    ''' </summary>
    Private startDate1 As Date = DateTime.Today
    Private endDate1 As Date = DateTime.Today
    Private jobTitle1 As String
    Private salary1 As String
    Private currency1 As String
    Private details1 As String

#Region "   Properties"
    Public Property EmploymentId As String
        Get
            Return employmentId1
        End Get
        Set(value As String)
            employmentId1 = value
        End Set
    End Property
    Public Property ContactId As String
        Get
            Return contactId1
        End Get
        Set(value As String)
            contactId1 = value
        End Set
    End Property
    Public Property Company As String
        Get
            Return company1
        End Get
        Set(value As String)
            company1 = value
            NotifyPropertyChanged("Company")
        End Set
    End Property
    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(value As String)
            companyId1 = value
            NotifyPropertyChanged("CompanyId")
        End Set
    End Property
    Public Property JobTitle As String
        Get
            Return jobTitle1
        End Get
        Set(value As String)
            jobTitle1 = value
            NotifyPropertyChanged("JobTitle")
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return startDate1
        End Get
        Set(value As Date)
            startDate1 = value
            NotifyPropertyChanged("StartDate")
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return endDate1
        End Get
        Set(value As Date)
            endDate1 = value
            NotifyPropertyChanged("EndDate")
        End Set
    End Property
    Public Property Salary As String
        Get
            Return salary1
        End Get
        Set(value As String)
            salary1 = value
            NotifyPropertyChanged("Salary")
        End Set
    End Property
    Public Property Currency As String
        Get
            Return currency1
        End Get
        Set(value As String)
            currency1 = value
            NotifyPropertyChanged("Currency")
        End Set
    End Property
    Public Property Details As String
        Get
            Return details1
        End Get
        Set(value As String)
            details1 = value
            NotifyPropertyChanged("Details")
        End Set
    End Property

#End Region

End Class
