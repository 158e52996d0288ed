''' <summary>
''' A dialog where the user confirms or edits a company name, searches a company index by name
''' prefix, and reports the chosen name to its owner through the CompanyRef event. The constructor
''' stores the starting name. Load attaches the index table to the dataset and shows that name.
''' Enter in the text box, or Button3, runs the prefix query that fills the grid. Button1 raises the
''' edited text and Button2 the original name, and both then close the form.
''' </summary>
Public Class CompanyName
    Dim dvCompanies As DataView
    Dim sSearch As String = ""
    Dim dvCompany As DataView
    Dim index As Integer
    Dim iPosition As Integer = -1
    Dim sName As String
    ''' <summary>
    ''' ds.Merge puts rows into this table only when the returned table has the same name,
    ''' "CompaniesIndex", which CompanyGrid also uses as its mapping name.
    ''' </summary>
    Dim dtIndex As New DataTable("CompaniesIndex")
    Dim ds As New DataSet

    Public Sub New(ByVal CoName As String)
        MyBase.New()
        InitializeComponent()
        sName = CoName
    End Sub
    Public Event CompanyRef(ByVal sName As String)
    Private Sub CompanyName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This must happen before any search, or the merged rows would land in a separate
            ' table and the grid would stay empty.
            ds.Tables.Add(dtIndex)
            TextBox1.Text = sName
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub CompanyGrid()
        dgCompanies.TableStyles.Clear()
        Dim myStyle As New DataGridTableStyle
        myStyle.MappingName = "CompaniesIndex"
        Dim txtStyle As New DataGridTextBoxColumn()
        txtStyle.HeaderText = "Company"
        txtStyle.MappingName = "CompanyName"
        txtStyle.Width = dgCompanies.Width - 55
        myStyle.GridColumnStyles.Add(txtStyle)
        myStyle.BackColor = SystemColors.ControlLight
        myStyle.AlternatingBackColor = SystemColors.ControlLight
        myStyle.SelectionBackColor = SystemColors.InactiveCaption
        myStyle.RowHeadersVisible = False
        dgCompanies.TableStyles.Add(myStyle)
    End Sub
    Private Sub KeyWord_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        Try
            ' A blank box clears the results on any key release, so pressing Enter with a blank
            ' box runs no query.
            If TextBox1.Text.Trim = "" Then
                dtIndex.Clear()
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then
                ShowExistingCompanies()
                Exit Sub
            End If
        Catch
            Exit Sub
        End Try

    End Sub
    Private Sub ShowExistingCompanies()
        Try
            ' Merge adds rows to what is already there, so old results are cleared first.
            dtIndex.Clear()
            ' Quotes are doubled for the filter, so O'Hara becomes 'O''Hara%', which matches every
            ' name starting with O'Hara.
            ds.Merge(RRdata.DataServer.GetCompaniesIndex(String.Format("CompanyName LIKE '{0}%'", TextBox1.Text.Trim.Replace("'", "''"))))
            dvCompanies = New DataView(dtIndex)
            dvCompanies.Sort = "CompanyName ASC"
            dgCompanies.DataSource = dvCompanies
            CompanyGrid()
        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Unable to load companies: " & ex.Message)
            Exit Sub
        End Try

    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            RaiseEvent CompanyRef(TextBox1.Text.Trim)
        Catch
        End Try
        Me.Close()

    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The edited text is ignored here, and the name passed to the constructor is returned
        ' unchanged.
        RaiseEvent CompanyRef(sName)
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox1.Text.Trim = "" Then
            dtIndex.Clear()
            Exit Sub
        End If
        ShowExistingCompanies()
    End Sub
End Class
