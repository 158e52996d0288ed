' Ribbon event handlers for the search form. They load a dropped or requested vacancy into the
' header fields and switch to the shortlist, filter results by consultant or age, and pass most
' bulk actions to SearchResults1. Choosing a service account in BarEditItem6 sets currentAccount,
' resets the address-book state and enables BarEditItem7; the address-book buttons then rely on
' that account and on the cached books. SearchCollection is a list of Search objects that rejects
' any other type.
Imports DevExpress.XtraBars

Partial Public Class SearchGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Address books created through the prompt for the current account. Each holds the id returned
    ''' at creation, so a later send can reuse it without a new create call. Cleared when the
    ''' account changes.
    ''' </summary>
    Private addressBooks As New List(Of ResponseModel)
    ''' <summary>
    ''' ServiceName of the row chosen in BarEditItem6, and the account every DotDigital instance
    ''' here is built with.
    ''' </summary>
    Private currentAccount As String
    ''' <summary>
    ''' Name of the address book last created or matched. A send compares the typed name with it to
    ''' decide whether a new book must be created.
    ''' </summary>
    Private addressBookName As String = ""
    ''' <summary>
    ''' Id paired with addressBookName; reset to 0 on an account change.
    ''' </summary>
    Private addressBookId As Integer

    ''' <summary>
    ''' Page selected after a search file is opened.
    ''' </summary>
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    ''' <summary>
    ''' Page selected once a vacancy has been loaded, by a drop or by AddVacancy.
    ''' </summary>
    Friend WithEvents RibbonPage4 As DevExpress.XtraBars.Ribbon.RibbonPage

    ''' <summary>
    ''' Accepts a CSV drop whose first field is the number 1 and whose second field is a vacancy id.
    ''' For example, "1,V100" loads vacancy V100. A payload starting with "2" is ignored.
    ''' </summary>
    Private Sub Ribboncontrol1_DragDrop(sender As Object, e As DragEventArgs) Handles RibbonControl1.DragDrop
        Dim data As DataObject = CType(e.Data, DataObject)

        If data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            ' Split on commas with no trimming or unquoting, so a space after a comma stays part
            ' of the id.
            Dim input As String() = data.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim firstField As Integer
            If Integer.TryParse(input(0), firstField) AndAlso firstField = 1 Then
                Dim row As DataRow

                row = DataSource.FindVacancy(input(1))
                ' An unknown id leaves the form unchanged.
                If row IsNot Nothing Then
                    BarEditItem3.EditValue = row("Company").ToString
                    BarEditItem4.EditValue = row("JobTitle").ToString
                    BarEditItem5.EditValue = row("Salary1").ToString
                    DataSource.VacancyClicked(input(1))

                    ShowTab("Shortlist")
                    Controller.CurrentVacancy = input(1)
                    RibbonControl1.SelectedPage = RibbonPage4
                End If
            End If
        End If

    End Sub

    Private Sub Ribbon1_DragEnter(sender As Object, e As DragEventArgs)
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Same steps as the drop handler, started by code with an id instead of a dragged payload.
    ''' </summary>
    Public Sub AddVacancy(Id As String)
        Dim row As DataRow

        row = DataSource.FindVacancy(Id)
        If row IsNot Nothing Then
            ' Fills the three header boxes from the Company, JobTitle and Salary1 columns of the
            ' vacancy row.
            BarEditItem3.EditValue = row("Company").ToString
            BarEditItem4.EditValue = row("JobTitle").ToString
            BarEditItem5.EditValue = row("Salary1").ToString
            DataSource.VacancyClicked(Id)

            ShowTab("Shortlist")
            Controller.CurrentVacancy = Id
            RibbonControl1.SelectedPage = RibbonPage4
        End If

    End Sub

    ''' <summary>
    ''' Acts only when the item becomes checked; unchecking does nothing.
    ''' </summary>
    Private Sub BarCheckItem9_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem9.CheckedChanged
        If BarCheckItem9.Checked Then
            Controller.ShowAllConsultants()
        End If
    End Sub

    Private Sub BarEditItem9_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim select_item As String = String.Empty

        ' CStr of an empty selection gives Nothing, so the user is prompted and no consultant
        ' filter is applied.
        If CStr(BarEditItem9.EditValue) Is Nothing Then
            MessageBox.Show("Please select a candidate in filter")
            Return
        End If

        ' Clears "show all". Its handler ignores unchecking, so this does not also reload every
        ' consultant.
        BarCheckItem9.Checked = False
        Controller.ConsultantSelected(CStr(BarEditItem9.EditValue))

    End Sub

    Private Sub BarCheckItem10_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem10.CheckedChanged
        If BarCheckItem10.Checked Then
            Controller.ShowAllResults()
        End If
    End Sub

    ''' <summary>
    ''' The 7-, 30- and 60-day handlers each act only when their item becomes checked, passing the
    ''' window length in days.
    ''' </summary>
    Private Sub BarCheckItem11_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem11.CheckedChanged
        If BarCheckItem11.Checked Then
            Controller.ResultsByDate(7)
        End If
    End Sub

    Private Sub BarCheckItem12_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem12.CheckedChanged
        If BarCheckItem12.Checked Then
            Controller.ResultsByDate(30)
        End If
    End Sub

    Private Sub BarCheckItem13_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem13.CheckedChanged
        If BarCheckItem13.Checked Then
            Controller.ResultsByDate(60)
        End If
    End Sub

    Private Sub BarButtonItem26_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem26.ItemClick
        Me.SearchResults1.RemoveSelected()
    End Sub

    Private Sub BarButtonItem27_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem27.ItemClick
        Me.SearchResults1.RemoveContactsWithSpecifiedStarsToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub Button38_Activate(sender As Object, e As EventArgs)
        Me.SearchResults1.SetSelectedWithSpecifiedStarsToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub BarButtonItem28_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem28.ItemClick
        Me.SearchResults1.CandidateAcceptedToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub BarButtonItem29_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem29.ItemClick
        Me.SearchResults1.CandidateRejectedToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub BarButtonItem30_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem30.ItemClick
        Me.SearchResults1.CandidateOnHoldToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub Button42_Activate(sender As Object, e As EventArgs)
        Me.SearchResults1.SortByAcceptedRejectedToolStripMenuItem_Click(Me, Nothing)
    End Sub

    Private Sub BarButtonItem31_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem31.ItemClick
        Me.SearchResults1.GetCompanyContacts(2)
    End Sub

    ''' <summary>
    ''' An E-Shot upload needs an account name from BarEditItem8. The BarCheckItem15 flag is passed
    ''' through with it.
    ''' </summary>
    Private Sub BarButtonItem25_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem25.ItemClick
        Dim account As String = String.Empty

        If CStr(BarEditItem8.EditValue) Is Nothing Then
            MessageBox.Show("Please enter an E-Shot account name")
            Return
        End If

        If CStr(BarEditItem8.EditValue) IsNot Nothing Then
            account = CStr(BarEditItem8.EditValue)
        End If

        Me.SearchResults1.EShotFileUpload(account, BarCheckItem15.Checked)
    End Sub

    ''' <summary>
    ''' Both list outputs first check that the database has a collections table.
    ''' </summary>
    Private Sub BarButtonItem19_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem19.ItemClick
        If CheckForCollections() Then
            Me.SearchResults1.OutputToNewList()
        End If
    End Sub

    Private Sub BarButtonItem20_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem20.ItemClick
        If CheckForCollections() Then
            Me.SearchResults1.OutputToExistingList()
        End If
    End Sub

    Private Function CheckForCollections() As Boolean
        ' Queries information_schema for a table named collections; zero rows means the table is
        ' absent, and the caller is told to update.
        Dim value = RSObjectModel.Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'")

        If value.Rows.Count = 0 Then
            MessageBox.Show("You must update your database to use this facility")
            Return False
        End If

        Return True
    End Function

    Private Sub BarButtonItem39_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem39.ItemClick
        Me.SearchResults1.MobilesToClipboard()
    End Sub

    Private Sub BarButtonItem23_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem23.ItemClick
        Me.SearchResults1.AddToLongList()
    End Sub

    Private Sub BarButtonItem34_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem34.ItemClick
        Me.SearchResults1.EmailGDPR()
    End Sub

    Private Sub BarCheckItem14_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem14.CheckedChanged
        Me.SearchResults1.GDPRStatusFilter(BarCheckItem14.Checked)
    End Sub

    ''' <summary>
    ''' Resolves the typed address-book name to an id, creating the book if needed, then sends the
    ''' results to it.
    ''' </summary>
    Private Sub BarButtonItem24_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem24.ItemClick
        If BarEditItem7.EditValue Is Nothing OrElse String.IsNullOrWhiteSpace(BarEditItem7.EditValue.ToString()) Then
            MessageBox.Show("Please enter the name ofan Address Book")
            Return
        End If

        ' A book in the cached list (one made through the prompt) is taken with its own id.
        Dim cached As ResponseModel = addressBooks.Find(Function(b) String.Equals(b.Name.ToLower(), BarEditItem7.EditValue.ToString().ToLower()))
        If cached IsNot Nothing Then
            addressBookName = cached.Name
            addressBookId = cached.Id
        End If

        ' A create call is made only when the name differs from the last one used. After an
        ' account change addressBookName is Nothing, and the cache is empty, so the first send
        ' creates a book. Any negative id from the create call aborts the send.
        If addressBookName Is Nothing OrElse Not String.Equals(addressBookName.ToLower(), BarEditItem7.EditValue.ToString().ToLower()) Then
            Dim dotdigital As New DotDigital(currentAccount)
            Dim newId As Integer = dotdigital.CreateAddressBook(BarEditItem7.EditValue.ToString())

            If newId < 0 Then
                MessageBox.Show("Error creating address book - it may already exist")
                Return
            Else
                addressBookName = BarEditItem7.EditValue.ToString()
                addressBookId = newId
            End If
        End If

        ' Passes the text as typed, with the resolved id and the current account.
        Me.SearchResults1.DotDigital(BarEditItem7.EditValue.ToString(), addressBookId, currentAccount)
    End Sub

    ''' <summary>
    ''' Prompts for a new address-book name and creates it. Cancelling InputBox returns an empty
    ''' string, so nothing happens.
    ''' </summary>
    Private Sub Button50_Activate(sender As Object, e As EventArgs)
        Dim name As String = InputBox("Please enter the name of your new Address Book (max 50 chars)", "dotdigital")
        If Not String.IsNullOrWhiteSpace(name) Then
            ' Checked before any service call, so a 51-character name never reaches the create
            ' call.
            If name.Length > 50 Then
                MessageBox.Show("Name too long")
                Return
            End If
            'Call dotdigital here.
            Dim dotdigital As New DotDigital(currentAccount)

            'integer - id or -1 for failure
            Dim id As Integer = dotdigital.CreateAddressBook(name)

            ' Here only -1 counts as a failed create.
            If id = -1 Then
                MessageBox.Show("Failed to create address book")
                Return
            End If

            addressBookName = name
            addressBookId = id

            ' Cached so that a later send can find this book by name with its id.
            Dim response As New ResponseModel()
            response.Id = id
            response.Name = name
            addressBooks.Add(response)

            ' Adds the name to the combo and selects it, so the next send matches the cached
            ' entry.
            DirectCast(BarEditItem7.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add(name)
            BarEditItem7.EditValue = name
        End If
    End Sub

    Private Sub BarEditItem6_EditValueChanged(sender As Object, e As EventArgs) Handles BarEditItem6.EditValueChanged
        ' Single quotes are doubled for the DataTable filter expression, so O'Brien becomes
        ' ServiceName='O''Brien'.
        Dim result = RRdata.dtServices.Select($"ServiceName='{Convert.ToString(BarEditItem6.EditValue).Replace("'", "''")}'")

        If result.Length <> 0 Then
            ' Takes the first matching row. With no match, the account, the cache and the combo
            ' are left unchanged.
            currentAccount = result(0)("ServiceName").ToString
            addressBookName = Nothing
            addressBookId = 0

            BarEditItem7.Enabled = True
            ' The combo and the cached list are emptied on an account change, so they only offer
            ' books added after the switch.
            DirectCast(BarEditItem7.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Clear()
            addressBooks.Clear()
        End If
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        Me.SearchResults1.ExportToRSOutlookMailer()
    End Sub

    Private Sub BarButtonItem32_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem32.ItemClick
        Me.SearchResults1.ChangeCompanyUser()
    End Sub

    Private Sub BarButtonItem9_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        Me.SearchResults1.SelectRows()

    End Sub

    Private Sub BarButtonItem33_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem33.ItemClick
        Me.SearchResults1.BulkLogs()
    End Sub

    Private Sub RibbonControl1_DragEnter(sender As Object, e As DragEventArgs) Handles RibbonControl1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Builds a CSV from BarEditItem8's text and the BarCheckItem15 flag. An empty account name
    ''' stops the export first.
    ''' </summary>
    Private Sub BarButtonItem42_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem42.ItemClick
        Dim account As String = String.Empty

        If CStr(BarEditItem8.EditValue) Is Nothing Then
            MessageBox.Show("Please enter an E-Shot account name")
            Return
        End If

        If CStr(BarEditItem8.EditValue) IsNot Nothing Then
            account = CStr(BarEditItem8.EditValue)
        End If

        Me.SearchResults1.CreateCSV(BarEditItem8.EditValue.ToString, BarCheckItem15.Checked)
    End Sub

    Private Sub BarButtonItem43_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem43.ItemClick
        Me.SearchResults1.Save(SaveOptions.SaveToLocalFile)
    End Sub

    ''' <summary>
    ''' After the file is opened, the ribbon moves to RibbonPage2 and the Search Results tab is
    ''' shown.
    ''' </summary>
    Private Sub BarButtonItem44_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem44.ItemClick
        Me.SearchResults1.OpenSearchFile()

        'Switch to results..
        Me.RibbonControl1.SelectedPage = RibbonPage2
        ShowTab("Search Results")
    End Sub

    Private Sub BarButtonItem45_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem45.ItemClick
        ' The entry is trimmed and compared exactly with pinCode. A cancel, an empty entry or a
        ' mismatch ends silently without deleting.
        Dim pin As String = InputBox("Enter the PIN code to authorise deletes", "Enter PIN")
        If Not String.IsNullOrEmpty(pin) Then
            If String.Equals(pin.Trim(), pinCode) Then
                Me.SearchResults1.DeleteSelected()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Integer codes passed to Save; this file passes only SaveToLocalFile, which is 3.
    ''' </summary>
    Public Enum SaveOptions As Integer
        Save = 0
        SaveAsToDesktop = 1
        SaveAsToVacancy = 2
        SaveToLocalFile = 3
    End Enum
End Class

''' <summary>
''' CollectionBase wrapper whose typed members forward to the inner List. Every add, insert or set
''' on that list passes through OnValidate.
''' </summary>
Public Class SearchCollection
    Inherits CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The cast holds because OnValidate admits only Search instances.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As Search
        Get
            Return DirectCast(Me.List(index), Search)
        End Get
        Set
            Me.List(index) = Value
        End Set
    End Property

    Public Function Add(ByRef value As Search) As Integer
        Return Me.List.Add(value)
    End Function

    Public Function IndexOf(ByRef value As Search) As Integer
        Return Me.List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByRef value As Search)
        Me.List.Insert(index, value)
    End Sub

    Public Sub Remove(ByRef value As Search)
        Me.List.Remove(value)
    End Sub

    Public Function Contains(ByRef value As Search) As Boolean
        Return Me.List.Contains(value)
    End Function

    ''' <summary>
    ''' Empty overrides: insert, remove and set hooks add no behaviour.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    End Sub

    Protected Overrides Sub OnValidate(ByVal value As Object)
        ' IsAssignableFrom also admits types derived from Search. Any other type raises
        ' ArgumentException before the list changes.
        If Not GetType(Search).IsAssignableFrom(value.GetType()) Then
            Throw New ArgumentException("value must be of type Search", "value")
        End If
    End Sub
End Class
