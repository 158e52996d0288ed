''' <summary>
''' A dialog that edits one address row, taken from the contacts table when the type is "contact"
''' and from the data set's Addresses table otherwise. On load it fills the county, country and city
''' autocomplete sources and finds the row by its key. It copies the row into the input controls and
''' writes each comma-separated part into the rich text box as a pick list. The pick list feeds the
''' address combos' drop-downs, and a postcode search can fill both the pick list and the fields.
''' Saving writes the values back, cut to column lengths, and refreshes the owning contact's
''' geographic columns from the postcode. It then tells the data source and raises AddressChange.
''' </summary>
Public Class ContactAddress
    Private sCounty As String = ""
    Private dragsize As Size
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' Supplies the tables read on load and is told of the change on save; save and cancel both set
    ''' it to Nothing, so the form is not meant to be loaded again afterwards.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' Compared case-insensitively with "contact" on load; any other value selects the Addresses
    ''' table and shows the telephone field.
    ''' </summary>
    Private addressType As String
    Private contactId As String = ""
    ''' <summary>
    ''' The row under edit; if the key is not found it stays Nothing and load closes the form before
    ''' the buttons can use it.
    ''' </summary>
    Private drAddr As DataRow
    ''' <summary>
    ''' Primary key passed to Rows.Find on whichever table addressType selects, and handed back to
    ''' the data source on save.
    ''' </summary>
    Private Id As String
    Private postcodePending As Boolean = False
    ''' <summary>
    ''' Created on first use from the application factory and then reused; typed as Object, so its
    ''' members are called late bound.
    ''' </summary>
    Private PostcodeService As Object
    ''' <summary>
    ''' Result of the last postcode search; the row positions of its Data table line up with the
    ''' item positions of ComboBox8, which the selection handler relies on.
    ''' </summary>
    Private dsPCList As DataSet

    ''' <summary>
    ''' Raised only after a successful save, with the saved postcode and the trimmed email and
    ''' telephone text.
    ''' </summary>
    Public Event AddressChange(ByVal postcode As String, ByVal email As String, ByVal telNo As String)
    Public Sub New(ByVal ref As String, ByVal type As String, ByRef bedo As BusinessComponent)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = bedo
        Id = ref
        addressType = type
    End Sub

    Private Sub ContactAddress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Load up the autocomplete combo with the County list
            ' Then add the autocomplete to the ComboBox textbox
            Dim drTmp As DataRow
            Dim acsCounty As New AutoCompleteStringCollection()
            ComboBox2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ComboBox2.AutoCompleteSource = AutoCompleteSource.CustomSource
            ComboBox2.AutoCompleteCustomSource = acsCounty
            ' The collection is already assigned to the combo, so the counties added here still
            ' reach its suggestions because both refer to the same object.
            For Each drTmp In RRdata.dtCounty.Rows
                acsCounty.Add(drTmp("County").ToString)
            Next

            Dim acsCountry As New AutoCompleteStringCollection()
            For Each drTmp In RRdata.dtCountry.Rows
                acsCountry.Add(drTmp("Country").ToString)
            Next
            TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
            TextBox1.AutoCompleteCustomSource = acsCountry

            'Load up the Cities autocomplete if there is one
            Dim acsCities As AutoCompleteStringCollection = GetCitiesList()
            If Not acsCities Is Nothing Then
                ComboBox6.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ComboBox6.AutoCompleteSource = AutoCompleteSource.CustomSource
                ComboBox6.AutoCompleteCustomSource = acsCities
            End If

            If addressType.ToLower = "contact" Then
                drAddr = Datasource.ContactsTable.Rows.Find(Id)
                ' This early value is replaced by the ContactId column further down whenever the
                ' row exists.
                If Not drAddr Is Nothing Then contactId = drAddr(1)
                ' Without an IsHomeAddress column the home/work choice is hidden; a null value
                ' leaves both buttons unchecked, which save turns back into DBNull.
                If Datasource.ContactsTable.Columns.Contains("IsHomeAddress") Then
                    If Not drAddr Is Nothing AndAlso Not drAddr.IsNull("IsHomeAddress") Then
                        If CType(drAddr("IsHomeAddress"), Boolean) Then
                            RadioButton1.Checked = True
                        Else
                            RadioButton2.Checked = True
                        End If
                    End If
                Else
                    RadioButton1.Visible = False
                    RadioButton2.Visible = False
                End If
            Else
                'In Employee module so home telephone records can be entered
                TextBox2.Visible = True
                Label5.Visible = True
                RadioButton1.Visible = False
                RadioButton2.Visible = False
                Dim db As DataSet = Datasource.GetDataSet()
                drAddr = db.Tables("Addresses").Rows.Find(Id)
            End If
            ' A missing row closes the form before any control is filled.
            If drAddr Is Nothing Then
                Me.Close()
                Exit Sub
            Else
                contactId = drAddr("ContactId").ToString
            End If

            ComboBox1.Text = drAddr("Address1").ToString
            ComboBox4.Text = drAddr("Address2").ToString
            ComboBox5.Text = drAddr("Address3").ToString
            ComboBox6.Text = drAddr("City").ToString
            ComboBox7.Text = drAddr("Postcode").ToString
            ComboBox2.Text = drAddr("County").ToString
            TextBox1.Text = drAddr("Country").ToString
            ' The check keeps rows whose table has no TelNo column from throwing.
            If drAddr.Table.Columns.Contains("TelNo") Then
                TextBox2.Text = drAddr("TelNo").ToString
            End If
            TextBox3.Text = drAddr("Email").ToString

            ' Rebuilds the pick list from the fields in address order; "12, High Street" becomes
            ' two lines, "12" and "High Street", and blank parts are dropped.
            RichTextBox1.Clear()
            SplitAddrLine(ComboBox1.Text)
            SplitAddrLine(ComboBox4.Text)
            SplitAddrLine(ComboBox5.Text)
            SplitAddrLine(ComboBox6.Text)
            SplitAddrLine(ComboBox2.Text)
            SplitAddrLine(ComboBox7.Text)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the server file to a temporary file, reads it one line per entry and deletes the
    ''' copy. Reading stops at the first empty line, so any lines after a blank one are ignored. On
    ''' an exception the error is shown and control falls through to return Nothing.
    ''' </summary>
    Private Function GetCitiesList() As AutoCompleteStringCollection
        Dim cList As AutoCompleteStringCollection
        If RRdata.DataFiles.FileExists("Templates\Documents\Cities.txt") Then
            cList = New AutoCompleteStringCollection()
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim cityFile As String = RRdata.FileServer.ToTempFile("Templates\Documents\Cities.txt")
                Dim sw As IO.StreamReader = New IO.StreamReader(cityFile)
                Dim str As String = sw.ReadLine
                While Not String.IsNullOrEmpty(str)
                    cList.Add(str)
                    str = sw.ReadLine
                End While
                sw.Close()
                sw.Dispose()
                IO.File.Delete(cityFile)
                Return cList
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
        Return Nothing
    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The table name decides the optional column: contacts rows get IsHomeAddress when
            ' that column exists, and rows from any other table get TelNo.
            If drAddr.Table.TableName.ToLower = "contacts" Then
                If Datasource.ContactsTable.Columns.Contains("IsHomeAddress") Then
                    If RadioButton1.Checked Then
                        drAddr("IsHomeAddress") = True
                    ElseIf RadioButton2.Checked Then
                        drAddr("IsHomeAddress") = False
                    Else
                        drAddr("IsHomeAddress") = DBNull.Value
                    End If
                End If
            Else
                drAddr("TelNo") = TextBox2.Text
            End If
            ' Each value is cut to its column limit, so a 60-character city keeps its first 50
            ' characters. The postcode has every "D-" removed before the 25-character cut and is
            ' upper-cased, so "D-10115" is stored as "10115".
            drAddr("Address1") = StringLimit(Me.ComboBox1.Text, 100)
            drAddr("Address2") = StringLimit(Me.ComboBox4.Text, 100)
            drAddr("Address3") = StringLimit(Me.ComboBox5.Text, 100)
            drAddr("City") = StringLimit(Me.ComboBox6.Text, 50)
            drAddr("Postcode") = StringLimit(Me.ComboBox7.Text.Replace("D-", ""), 25).ToUpper
            drAddr("County") = StringLimit(Me.ComboBox2.Text, 25)
            drAddr("Country") = StringLimit(Me.TextBox1.Text, 25)
            drAddr("Email") = StringLimit(Me.TextBox3.Text, 200)

            drAddr.EndEdit()
            Dim drC As DataRow = Datasource.FindContact(drAddr("ContactId").ToString)
            If Not drC Is Nothing Then
                ' The grid values are zeroed first so that an empty postcode or a failed lookup
                ' leaves no stale grid figures; latitude and longitude are only written when the
                ' lookup returns data.
                drC("GridNorth") = 0
                drC("GridEast") = 0
                If Not String.IsNullOrEmpty(drAddr("Postcode").ToString) Then
                    Dim geo As New GetLatLong
                    Dim geoValues As GeoData = geo.GetGeoValues(drAddr("Postcode").ToString, drAddr("Country").ToString)
                    If Not geoValues Is Nothing Then
                        drC("Latitude") = geoValues.Latitude
                        drC("Longitude") = geoValues.Longitude
                        drC("GridNorth") = geoValues.GridNorth
                        drC("GridEast") = geoValues.GridEast
                        ' A location the contact already has is kept; the district only fills an
                        ' empty one.
                        If String.IsNullOrEmpty(drC("Location").ToString) Then
                            drC("Location") = geoValues.District
                        End If
                        drC.EndEdit()
                    End If
                End If
                drC.EndEdit()
            End If
            RemoveHandlers()
            ' The data source is told with the key and type before its reference is dropped; the
            ' event then reads the postcode from the committed row.
            Datasource.AddressChanged(Id, addressType)
            Datasource = Nothing
            RaiseEvent AddressChange(drAddr("Postcode").ToString, TextBox3.Text.Trim, TextBox2.Text.Trim)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Runs whether or not the save succeeded; after an exception DialogResult is never set to
        ' OK.
        Me.Close()
    End Sub

    Private Sub RemoveHandlers()
    End Sub

    ''' <summary>
    ''' Returns the string unchanged when it fits in len characters, otherwise only its first len
    ''' characters.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' CancelEdit undoes changes made since BeginEdit, such as the blanking done by Button4.
        drAddr.CancelEdit()
        Datasource = Nothing
        RemoveHandlers()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the pick list, blanks the fields and the row through Button4, then empties the
    ''' postcode results.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.RichTextBox1.Clear()
        Me.Button4_Click(Me, Nothing)
        ComboBox8.Items.Clear()
    End Sub


    ''' <summary>
    ''' Any error while splitting or appending is silently ignored, so one bad line does not stop
    ''' the load.
    ''' </summary>
    Private Sub SplitAddrLine(ByVal line As String)
        Try
            Dim add As String
            Dim adr() As String = line.Split(",")
            For Each add In adr
                If add.Trim <> "" Then
                    RichTextBox1.AppendText(add.Trim & vbNewLine)
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the six address combos: each drop-down replaces the sender's items with the pick
    ''' list lines, trimmed. An empty pick list leaves the current items in place. sender is used
    ''' late bound.
    ''' </summary>
    Private Sub ComboBox_DropDown(ByVal sender As Object, ByVal e As EventArgs) _
        Handles ComboBox1.DropDown, ComboBox2.DropDown, ComboBox4.DropDown, ComboBox5.DropDown,
        ComboBox6.DropDown, ComboBox7.DropDown

        Dim adr() As String = Me.RichTextBox1.Lines
        Dim iAdd As Integer
        If adr.Length = 0 Then Exit Sub
        sender.items.clear
        For iAdd = 0 To adr.Length - 1
            sender.Items.Add(adr(iAdd).Trim)
        Next
    End Sub

    ''' <summary>
    ''' Only the address and country controls are blanked on screen, but the row's Email and any
    ''' TelNo are emptied as well. The edit opened here stays pending until save commits it or
    ''' cancel rolls it back.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.ComboBox1.Text = ""
        Me.ComboBox2.Text = ""
        Me.TextBox1.Text = ""
        Me.ComboBox4.Text = ""
        Me.ComboBox5.Text = ""
        Me.ComboBox6.Text = ""
        Me.ComboBox7.Text = ""
        drAddr.BeginEdit()
        drAddr("Address1") = ""
        drAddr("Address2") = ""
        drAddr("Address3") = ""
        drAddr("City") = ""
        drAddr("Postcode") = ""
        drAddr("County") = ""
        drAddr("Country") = ""
        drAddr("Email") = ""
        If drAddr.Table.Columns.Contains("TelNo") Then
            drAddr("TelNo") = ""
        End If
    End Sub

#Region "Postcode Service"

    ''' <summary>
    ''' Clears the pick list and the search results; the address fields keep their text.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.RichTextBox1.Clear()
        ComboBox8.Items.Clear()
    End Sub


    ''' <summary>
    ''' An empty postcode box does nothing. A Nothing result shows Label4 and stops, and the Finally
    ''' block still restores the cursor. Column 1 of each result row is shown, and column 0 is read
    ''' later as the id.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If ComboBox7.Text = "" Then Exit Sub
        Dim dr As DataRow
        Try
            Cursor.Current = Cursors.WaitCursor

            'Use the postcode API to get a postcode dataset
            If PostcodeService Is Nothing Then
                PostcodeService = RSObjectModel.Application.Factory.PostcodeLookup
            End If

            dsPCList = PostcodeService.GetPostcodeList(ComboBox7.Text.ToUpper)

            If dsPCList Is Nothing Then
                'Tell the user to contact support for the lookup service
                Label4.Visible = True
                Exit Sub
            End If
            ComboBox8.Items.Clear()
            ComboBox8.Text = "---  Select Address  ----"

            'Fill combo box with Address lines
            For Each dr In dsPCList.Tables("Data").Rows
                ComboBox8.Items.Add(dr(1))
            Next
            ' Opens the list so the user can choose a result at once.
            ComboBox8.DroppedDown = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged

        'Use selected index to get saved ID and retrieve the address
        Try
            If ComboBox8.Items.Count > 0 Then
                If PostcodeService Is Nothing Then
                    PostcodeService = RSObjectModel.Application.Factory.PostcodeLookup
                End If
                ' The selected index picks the matching row of the last search, whose first column
                ' is the id for the address request.
                Dim sPostcodeID As String = dsPCList.Tables("Data").Rows(ComboBox8.SelectedIndex).Item(0)


                'Retrieve address and populate address fields
                Cursor.Current = Cursors.WaitCursor
                Dim dsAddress As DataSet = PostcodeService.GetAddress(sPostcodeID)
                Cursor.Current = Cursors.Default
                If dsAddress Is Nothing Then
                    ' When no address comes back, the second column of the first error row is
                    ' shown, if the service reports any errors.
                    Dim dtErrors As DataTable = PostcodeService.GetErrors
                    If dtErrors Is Nothing Then
                        Exit Sub
                    End If
                    If dtErrors.Rows.Count > 0 Then
                        MessageBox.Show(dtErrors.Rows(0).Item(1).ToString)
                    End If
                    dtErrors.Dispose()
                    Exit Sub
                Else
                    'Fill in address fields using dataset
                    Me.RichTextBox1.Clear()
                    Dim dt As DataTable = dsAddress.Tables("Data")
                    Me.ComboBox1.Text = dt.Rows(0).Item("Line1").ToString
                    RichTextBox1.AppendText(Me.ComboBox1.Text & vbNewLine)
                    Me.ComboBox4.Text = dt.Rows(0).Item("Line2").ToString
                    RichTextBox1.AppendText(Me.ComboBox4.Text & vbNewLine)
                    Me.ComboBox5.Text = dt.Rows(0).Item("Line3").ToString
                    RichTextBox1.AppendText(Me.ComboBox5.Text & vbNewLine)
                    Me.ComboBox6.Text = dt.Rows(0).Item("PostTown").ToString
                    RichTextBox1.AppendText(Me.ComboBox6.Text & vbNewLine)
                    Me.ComboBox7.Text = dt.Rows(0).Item("Postcode").ToString
                    RichTextBox1.AppendText(Me.ComboBox7.Text & vbNewLine)
                    Me.ComboBox2.Text = dt.Rows(0).Item("County").ToString
                    RichTextBox1.AppendText(Me.ComboBox2.Text & vbNewLine)
                    If Not dt.Rows(0).Item("IsResidential") Then
                        MessageBox.Show("This is not a residential address")
                    End If
                    dt = Nothing
                    dsAddress.Dispose()
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Copy and Paste"
    ''' <summary>
    ''' Pressing Enter in the postcode box runs the same search as Button6.
    ''' </summary>
    Private Sub ComboBox7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox7.KeyUp
        If e.KeyCode = Keys.Enter Then
            Button6_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Copies the whole pick list; nothing is placed on the clipboard when it is empty.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        If RichTextBox1.Text <> "" Then
            Clipboard.SetText(RichTextBox1.Text)
        End If
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' Clipboard text is appended straight after the existing text, so the drop-downs see it as
        ' extra lines only where it contains line breaks.
        RichTextBox1.AppendText(Clipboard.GetText)
    End Sub


#End Region

End Class
