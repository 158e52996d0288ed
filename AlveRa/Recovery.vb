' Lists backup events for the contact that was active when the form was created, and lets the user
' restore one of them onto that contact. The constructor captures the data source, its dataset and
' the active contact id. On load, each row's Content JSON is parsed into a RecoveryObj and bound
' to the grid. Double-clicking a selected row copies that backup's non-empty values into the
' contact's row through UpdateField. Button1 disposes the table, binding source and dataset, then
' closes the form.
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Reflection

Public Class Recovery

    Private Datasource As BusinessComponent
    Private dsdata As DataSet
    Private dt As DataTable
    Private RecoveryObjects As New List(Of RecoveryObj)
    Private contactId As String

    Public Sub New(ByRef dt1 As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsdata = Datasource.GetDataSet
        contactId = Datasource.ActiveContact
        dt = dt1

    End Sub

    Private Sub Recovery_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no rows, Process is never run, so the grid stays unbound.
        If dt.Rows.Count > 0 Then
            Process()
        End If
    End Sub

    Private Sub Process()
        For Each dr As DataRow In dt.Rows
            Dim robj As New RecoveryObj
            With robj
                .EventId = dr("EventId").ToString
                .EventDate = dr("EventDate")
                .Content = dr("Content").ToString
            End With
            ' Fills the contact fields from the JSON before the object is added, so the grid shows
            ' the parsed values.
            ExtractContent(robj)
            RecoveryObjects.Add(robj)
        Next

        BindingSource1.DataSource = RecoveryObjects
        DataGridView1.DataSource = BindingSource1

        ' The grid columns are generated from the RecoveryObj property names; the template columns
        ' are shown under the phone labels, and the raw phone, id and JSON columns are hidden.
        With DataGridView1
            .Columns("EventDate").HeaderText = "Backup Date"
            .Columns("MobileTelTemplate").HeaderText = "MobileTel"
            .Columns("JobCategory").HeaderText = "DirectTel"
            .Columns("HomeTelTemplate").HeaderText = "HomeTel"
            .Columns("TelTemplate").HeaderText = "WorkTel"

            .Columns("MobileTel").Visible = False
            .Columns("DirectTel").Visible = False
            .Columns("HomeTel").Visible = False
            .Columns("WorkTel").Visible = False
            .Columns("EventId").Visible = False
            .Columns("Content").Visible = False
        End With

    End Sub

    Private Sub ExtractContent(ByRef robj As RecoveryObj)

        ' The parsed result is held as Object, so each TryGetValue call below is resolved
        ' late-bound at run time; the JSON keys are used with the same names as the RecoveryObj
        ' properties.
        Dim json As Object = JsonConvert.DeserializeObject(robj.Content)

        json.TryGetValue("EventId", robj.EventId)
        json.TryGetValue("FirstName", robj.FirstName)
        json.TryGetValue("LastName", robj.LastName)
        json.TryGetValue("Type", robj.Type)
        json.TryGetValue("User", robj.User)
        json.TryGetValue("Device", robj.Device)
        json.TryGetValue("Email", robj.Email)

        json.TryGetValue("MobileTel", robj.MobileTel)
        json.TryGetValue("MobileTelTemplate", robj.MobileTelTemplate)

        json.TryGetValue("DirectTel", robj.DirectTel)
        json.TryGetValue("JobCategory", robj.JobCategory)

        json.TryGetValue("HomeTel", robj.HomeTel)
        json.TryGetValue("HomeTelTemplate", robj.HomeTelTemplate)

        json.TryGetValue("WorkTel", robj.WorkTel)
        json.TryGetValue("TelTemplate", robj.TelTemplate)


    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' The grid's row index is later used directly as an index into BindingSource1, which
        ' relies on the grid rows following the binding source order.
        Dim rowIndex As Integer = DataGridView1.SelectedRows(0).Index
        ' Rows.Find looks the contact up by the primary key of ContactsTable; if no row matches,
        ' nothing is restored and no message is shown.
        Dim dr As DataRow = Datasource.ContactsTable.Rows.Find(contactId)

        If Not dr Is Nothing Then
            UpdateField(dr, rowIndex, "FirstName")
            UpdateField(dr, rowIndex, "LastName")
            ' Rebuilt after both names are restored, so it reflects the new values, for example
            ' "Ann" and "Lee" give "Ann Lee".
            dr("DisplayName") = dr("FirstName").ToString & " " & dr("LastName").ToString
            UpdateField(dr, rowIndex, "Email")
            UpdateField(dr, rowIndex, "Type")
            UpdateField(dr, rowIndex, "MobileTel")
            UpdateField(dr, rowIndex, "MobileTelTemplate")

            UpdateField(dr, rowIndex, "DirectTel")
            UpdateField(dr, rowIndex, "JobCategory")

            UpdateField(dr, rowIndex, "HomeTel")
            UpdateField(dr, rowIndex, "HomeTelTemplate")

            UpdateField(dr, rowIndex, "WorkTel")
            UpdateField(dr, rowIndex, "TelTemplate")

            BindingSource1.EndEdit()
            MessageBox.Show("Details recovered")
        End If
    End Sub

    Private Sub UpdateField(ByRef dr As DataRow, index As Integer, ByVal [field] As String)
        ' Reads the chosen backup from the binding source and finds the property whose name equals
        ' the field name, so each field must be both a RecoveryObj property and a ContactsTable
        ' column.
        Dim robj As RecoveryObj = CType(BindingSource1(index), RecoveryObj)
        Dim val As String = String.Empty

        For Each pInfo As PropertyInfo In robj.GetType.GetProperties()
            If pInfo.Name = [field] Then
                val = pInfo.GetValue(robj)
                Exit For
            End If
        Next

        ' Empty backup values never overwrite existing data, and the column is assigned only when
        ' its text differs from the backup value.
        If Not String.IsNullOrEmpty(val) Then
            If Not String.Equals(dr([field]).ToString(), val) Then
                dr([field]) = val
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        dt.Dispose()
        BindingSource1.Dispose()
        dsdata.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

End Class

''' <summary>
''' One backup entry; its property names are used as JSON keys, grid column names and contact column
''' names.
''' </summary>
Public Class RecoveryObj

    Public Property EventId As String
    Public Property EventDate As DateTime
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Type As String
    Public Property User As String
    Public Property Device As String
    Public Property Content As String

    Public Property Email As String
    Public Property MobileTel As String
    Public Property MobileTelTemplate As String
    Public Property DirectTel As String
    Public Property JobCategory As String
    Public Property HomeTel As String
    Public Property HomeTelTemplate As String
    Public Property WorkTel As String
    Public Property TelTemplate As String

End Class
