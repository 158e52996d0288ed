''' <summary>
''' A form for editing one contact's client terms and invoice address. On load it reads the
''' contact's display name, its ClientTerms row and its first Addresses row into a BSFinancial
''' object, then binds the text boxes and combo boxes to that object through BindingSource1. The
''' isNew and newAddress flags set during load decide whether SaveData issues INSERT or UPDATE
''' statements for each table. The OK button saves and closes only when saveFailed stays False,
''' while the cancel button closes and clears ClientDetails.
''' </summary>
Public Class BSClientData
    Private contactId As String
    ''' <summary>
    ''' True when no ClientTerms row exists for the contact, so SaveData inserts rather than
    ''' updates.
    ''' </summary>
    Private isNew As Boolean = False
    ''' <summary>
    ''' The edited state shared by the bindings, the load routine and SaveData; callers can read it
    ''' after an OK result.
    ''' </summary>
    Public ClientDetails As New BSFinancial
    ''' <summary>
    ''' True when the contact has no Addresses row, so SaveData inserts a new address with a fresh
    ''' key.
    ''' </summary>
    Private newAddress As Boolean
    ''' <summary>
    ''' Set by SaveData's catch block so Button1_Click keeps the form open after a failed save.
    ''' </summary>
    Private saveFailed As Boolean
    Public Sub New(Id As String)

        ' This call is required by the designer.
        InitializeComponent()
        contactId = Id
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Brien becomes O''Brien; Nothing passes through as Nothing.
    ''' </summary>
    Private Shared Function SqlEscape(value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    Private Sub BSClientData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim displayName As String = RRdata.DataServer.GetItem("Contacts", contactId, "DisplayName")
            Me.Text = displayName
            'Load the Client data
            Dim t As DataTable = RRdata.DataServer.SQLQuery("ClientTerms", String.Format("Select * FROM ClientTerms WHERE ContactId='{0}'", SqlEscape(contactId)))
            t.AcceptChanges()
            ' When the table lacks BackOfficeRef the form tells the user and closes before any
            ' binding is set up.
            If t.Columns.Contains("BackOfficeRef") = False Then
                MessageBox.Show("Your RS database needs updating to support this feature")
                Me.Close()
                Exit Sub
            End If

            If t.Rows.Count = 0 Then
                isNew = True
                ClientDetails.ContactId = contactId
            Else
                isNew = False
                ' The ContactId is taken from the row's first column.
                ClientDetails.ContactId = t(0)(0).ToString
                ClientDetails.BackOfficeRef = t(0)("BackOfficeRef").ToString
                ClientDetails.VATNo = t(0)("VATNo").ToString
                ClientDetails.Notes = t(0)("Notes").ToString
                ClientDetails.InvoiceType = t(0)("InvoiceType").ToString
                ClientDetails.InvoiceMethod = t(0)("InvoiceMethod").ToString
                ClientDetails.InvoiceEmailAddress = t(0)("InvoiceEmailAddress").ToString
                ClientDetails.AccountsTelNo = t(0)("AccountsTelNo").ToString
            End If
            t.Dispose()
            ' The bindings are added only after ClientDetails is filled, so the controls open
            ' showing the loaded values.
            BindingSource1.DataSource = ClientDetails
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "BackOfficeRef"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "VATNo"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "InvoiceEmailAddress"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "AccountsTelNo"))
            ComboBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "InvoiceType"))
            ComboBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "InvoiceMethod"))


            'Load the invoice address if there is one
            Dim SQL As String = "Select * from Addresses Where ContactId ='{0}'"

            Dim t2 As DataTable = RRdata.DataServer.SQLQuery(String.Format(SQL, SqlEscape(contactId)))
            ' Only the first matching address is used; with none, the address fields stay as
            ' BSFinancial leaves them and newAddress marks an insert.
            If t2.Rows.Count > 0 Then
                Dim r As DataRow = t2(0)
                ClientDetails.Address1 = r("Address1").ToString
                ClientDetails.Address2 = r("Address2").ToString
                ClientDetails.Address3 = r("Address3").ToString
                ClientDetails.City = r("City").ToString
                ClientDetails.County = r("County").ToString
                ClientDetails.Postcode = r("Postcode").ToString
                newAddress = False
            Else
                newAddress = True
            End If

            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "Address1"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "Address2"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "Address3"))
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "City"))
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "County"))
            TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", BindingSource1, "Postcode"))


        Catch ex As Exception
            ' Any load error shows the full exception text and closes the form.
            MessageBox.Show(ex.ToString)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces a DBNull coming from a binding with False so a bound boolean control gets a usable
    ''' value.
    ''' </summary>
    Private Sub FormatBoolean(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' EndEdit pushes pending control edits into ClientDetails; without it the last field typed
        ' in might not be saved.
        BindingSource1.EndEdit()
        SaveData()
        If saveFailed Then Exit Sub
        BindingSource1.Dispose()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BindingSource1.Dispose()
        ' ClientDetails is cleared so a caller reading it after a Cancel result gets Nothing.
        ClientDetails = Nothing
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SaveData()
        Dim Insert As String = "Insert Into ClientTerms (ContactId, DateAgreed,BackOfficeRef, VATExempt,VATNo, Notes, InvoiceType, InvoiceMethod, InvoiceEmailAddress, AccountsTelNo) Values ('{0}','{1}','{2}', '{3}','{4}','{5}','{6}','{7}','{8}','{9}')"
        ' Placeholders are numbered out of order: ContactId is {4} and the invoice fields are {5}
        ' to {8}, matching the argument order in the call below.
        Dim SQL As String = "Update ClientTerms Set BackOfficeRef='{0}', VATExempt='{1}', VATNo='{2}', Notes='{3}', InvoiceType='{5}',InvoiceMethod='{6}', InvoiceEmailAddress='{7}', AccountsTelNo='{8}' Where ContactId='{4}'"
        Dim InsertA As String = "Insert Into Addresses (AddressId, ContactId, Address1, Address2, Address3, City,County, Postcode) Values ('{0}', '{1}','{2}','{3}','{4}','{5}', '{6}', '{7}')"
        Dim SQLA As String = "Update Addresses Set Address1='{0}', Address2='{1}', Address3='{2}', City='{3}', County='{4}', Postcode='{5}' Where ContactId='{6}'"

        Try
            saveFailed = False
            Cursor.Current = Cursors.WaitCursor
            If isNew = True Then
                ' On insert the date is written as yyyy-MM-dd, VATExempt gets the text True and
                ' Notes gets an empty string.
                RRdata.DataSave.SQLNonQuery(String.Format(Insert, SqlEscape(ClientDetails.ContactId), Date.Now.ToString("yyyy-MM-dd"), SqlEscape(ClientDetails.BackOfficeRef), True, SqlEscape(ClientDetails.VATNo), "", SqlEscape(ClientDetails.InvoiceType), SqlEscape(ClientDetails.InvoiceMethod), SqlEscape(ClientDetails.InvoiceEmailAddress), SqlEscape(ClientDetails.AccountsTelNo)))
            Else
                RRdata.DataSave.SQLNonQuery(String.Format(SQL, SqlEscape(ClientDetails.BackOfficeRef), True, SqlEscape(ClientDetails.VATNo), SqlEscape(ClientDetails.Notes), SqlEscape(ClientDetails.ContactId), SqlEscape(ClientDetails.InvoiceType), SqlEscape(ClientDetails.InvoiceMethod), SqlEscape(ClientDetails.InvoiceEmailAddress), SqlEscape(ClientDetails.AccountsTelNo)))
            End If
            'Changes to ClientTerms do not trigger Export update
            Dim SQL2 As String = "Update Contacts Set Export='true' where ContactId=N'{0}'"
            ' This runs after either branch above, so every successful terms save flags the
            ' contact for export.
            RRdata.DataSave.SQLNonQuery(String.Format(SQL2, SqlEscape(ClientDetails.ContactId)))


            If newAddress Then
                ' The new AddressId comes from RSObjectModel.Application.Factory.GetStringKey, and
                ' ContactId links the address to this contact.
                RRdata.DataSave.SQLNonQuery(String.Format(InsertA, RSObjectModel.Application.Factory.GetStringKey, SqlEscape(ClientDetails.ContactId), ClientDetails.Address1.Replace("'", "''"), ClientDetails.Address2.Replace("'", "''"), ClientDetails.Address3.Replace("'", "''"), SqlEscape(ClientDetails.City), SqlEscape(ClientDetails.County), SqlEscape(ClientDetails.Postcode)))
            Else
                ' The update matches on ContactId, so it changes every address row stored for the
                ' contact.
                RRdata.DataSave.SQLNonQuery(String.Format(SQLA, ClientDetails.Address1.Replace("'", "''"), ClientDetails.Address2.Replace("'", "''"), ClientDetails.Address3.Replace("'", "''"), SqlEscape(ClientDetails.City), SqlEscape(ClientDetails.County), SqlEscape(ClientDetails.Postcode), SqlEscape(ClientDetails.ContactId)))
            End If
        Catch ex As Exception
            ' Any failing statement stops the remaining ones; statements already run are not
            ' undone here.
            saveFailed = True
            MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is restored whether the save succeeded or not.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
