''' <summary>
''' The candidate search for one pending booking request. SearchTemps listens to its two events,
''' builds or runs the search and hands the results back through dtResults and ShowResults.
''' </summary>
Public Class SearchForm
    Private Controller1 As Controller
    Private tile1 As ClientViewItem
    Public dtResults As DataTable

    Public Event SearchRequested(pendingId As String)
    Public Event CreateSearchString(pendingContractId As String)

    Public Sub New(ctrl As Controller)
        InitializeComponent()
        Controller1 = ctrl
    End Sub

    ''' <summary>
    ''' The request searched for; setting it fills the fields from the request.
    ''' </summary>
    Public Property Tile As ClientViewItem
        Get
            Return tile1
        End Get
        Set(value As ClientViewItem)
            tile1 = value
            TextBox1.Text = value.PrimarySkill
            TextBox2.Text = value.KeySkill1
            TextBox3.Text = value.KeySkill2
            TextBox4.Text = If(value.Postcode, "").ToString
        End Set
    End Property

    Public ReadOnly Property PrimarySkill As String
        Get
            Return TextBox1.Text
        End Get
    End Property

    Public ReadOnly Property KeySkill1 As String
        Get
            Return TextBox2.Text
        End Get
    End Property

    Public ReadOnly Property KeySkill2 As String
        Get
            Return TextBox3.Text
        End Get
    End Property

    Public ReadOnly Property Postcode As String
        Get
            Return TextBox4.Text
        End Get
    End Property

    Public ReadOnly Property Radius As String
        Get
            Return ComboBox1.Text
        End Get
    End Property

    Public ReadOnly Property ContactStatus As String
        Get
            Return ComboBox2.Text
        End Get
    End Property

    Public ReadOnly Property IncludeAvailable As Boolean
        Get
            Return CheckBox1.Checked
        End Get
    End Property

    Public ReadOnly Property IncludeUnknown As Boolean
        Get
            Return CheckBox2.Checked
        End Get
    End Property

    ''' <summary>
    ''' The search string as shown, with any edits the user made to it.
    ''' </summary>
    Public ReadOnly Property SearchString As String
        Get
            Return TextBox5.Text
        End Get
    End Property

    Public Sub ShowSearchString(text As String)
        TextBox5.Text = text
    End Sub

    ''' <summary>
    ''' Opens the results in a tab for the request's job and closes the search.
    ''' </summary>
    Public Sub ShowResults()
        Controller1.ShowSearchResults(dtResults, New JobData With {.PrimarySkill = tile1.PrimarySkill, .StartDate = tile1.StartDate,
                                      .EndDate = tile1.EndDate, .ShiftHours = tile1.ShiftHours, .Shift = tile1.Shift})
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RaiseEvent CreateSearchString(tile1.ContractId)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RaiseEvent SearchRequested(tile1.ContractId)
    End Sub

End Class
