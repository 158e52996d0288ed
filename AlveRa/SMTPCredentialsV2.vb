''' <summary>
''' Loads the current user's SMTP service record (ServiceType 13, SiteCode equal to the user id)
''' from the Services table and edits it through five bound text boxes. The constructor fills crd
''' and serviceId, the Shown handler binds crd to the text boxes, and Button1 writes the values
''' back. The shared serviceId decides between an update of the found row and an insert under a new
''' key. Credentials is set to crd on OK and to Nothing on cancel.
''' </summary>
Public Class SMTPCredentialsV2
    Dim dtServices As DataTable

    ''' <summary>
    ''' Define a dataset, data table and data row.
    ''' </summary>
    Dim ds As New DataSet("DataSet1")

    Dim userId As String
    Private crd As Credentials
    Private serviceId As String

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim dr1 As DataRow = RSObjectModel.Application.Factory.GetUserRecord
        ' userId serves both as the SiteCode filter here and as the SiteCode written on insert.
        userId = dr1("UserId").ToString()
        crd = New Credentials()

        ' Load table
        dtServices = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(" Select * From Services Where ServiceType=13 AND SiteCode ='{0}'", SqlText(userId)))

        ' With no row, crd gets only the type, name and site code for a new record, and the empty
        ' serviceId later selects the insert path.
        If dtServices.Rows.Count = 0 Then
            crd.ServiceType = 13
            crd.ServiceName = "SMTP"
            crd.SiteCode = userId
            serviceId = String.Empty
        Else
            ' If several rows match, only the first is used, and column 0 is read as the service
            ' key.
            Dim dr As DataRow = dtServices.Rows(0)
            serviceId = dr(0).ToString
            crd.Description = dr("Description").ToString
            crd.ConnectionString = dr("ConnectionString").ToString
            crd.ServiceProvider = dr("ServiceProvider").ToString
            crd.LogonName = dr("LogonName").ToString
            crd.Password = dr("Password").ToString
        End If

    End Sub

    ''' <summary>
    ''' use a binding source to provide access to all data via a common interface.
    ''' </summary>
    ''' <remarks></remarks>
    Private BindingSource1 As New BindingSource

    Public Property Credentials() As Credentials

    ''' <summary>
    ''' Doubles single quotes so a value can be placed inside a SQL string literal.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        ' Nothing is returned unchanged, and String.Format renders it as empty text inside the
        ' quotes; "O'Brien" becomes "O''Brien".
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    Private Sub SMTPCredentials_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Binding happens on Shown, after the constructor has filled crd, so the boxes open with
        ' the loaded values.
        BindingSource1.DataSource = crd
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Description"))
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "ConnectionString"))
        TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "ServiceProvider"))
        TextBox4.DataBindings.Add(New Binding("Text", BindingSource1, "LogonName"))
        TextBox5.DataBindings.Add(New Binding("Text", BindingSource1, "Password"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Commit pending edits
        BindingSource1.EndEdit()

        ' EndEdit above has pushed the text box values into crd, so the query reads the edited
        ' values.
        If Not String.IsNullOrEmpty(serviceId) Then
            Dim updatequery As String = String.Format("Update Services set Description='{0}', ConnectionString='{1}',ServiceProvider='{2}',
                                            LogonName='{3}', Password='{4}' Where ServiceId='{5}' ",
                                            SqlText(crd.Description), SqlText(crd.ConnectionString), SqlText(crd.ServiceProvider), SqlText(crd.LogonName), SqlText(crd.Password), SqlText(serviceId))
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(updatequery)
        Else
            ' Setting serviceId here means a second save on this instance takes the update path.
            serviceId = RSObjectModel.Application.Factory.GetStringKey
            Dim query As String = String.Format("Insert Into Services (ServiceId, ServiceName, ServiceType, SiteCode, ServiceProvider, ConnectionString, LogonName, Password, Description)
                                                                Values('{0}', 'SMTP', 13, '{1}', '{2}', '{3}', '{4}', 
                                                                                '{5}', '{6}' )",
                                                                SqlText(serviceId), SqlText(userId), SqlText(crd.ServiceProvider), SqlText(crd.ConnectionString), SqlText(crd.LogonName), SqlText(crd.Password), SqlText(crd.Description))
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(query)
        End If
        ' Callers should read Credentials only after DialogResult is OK.
        Me.Credentials = crd
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BindingSource1.CancelEdit()
        ' Cancel leaves the table untouched and hands the caller no credentials.
        Me.Credentials = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
