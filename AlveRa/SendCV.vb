' A WinForms dialog collects recipients for a candidate's CV and passes them to an e-mailer form,
' then writes a Journal row for each send. Setup stores the candidate id and looks up the CV
' attachment. Dropped comma-separated data adds either a contact or a vacancy's contact to the
' shared targets list, which backs the grid through BindingSource1, so every change is followed by
' ResetBindings. Button1 configures Emailer2, and OnSendCompleted journals each target with an
' email once the e-mailer reports completion. The Button2 path raises CloseForm without sending.
Imports System.IO
Imports System.Windows.Forms
Public Class SendCV
  Dim Datasource As BusinessComponent
  Dim contactId As String
  Dim targets As New List(Of SendTarget)
  Dim CVToSend As String
  ''' <summary>
  ''' Counts targets handed to the e-mailer as recipients; OnSendCompleted writes journal rows only
  ''' when it is nonzero.
  ''' </summary>
  Dim count As Integer = 0

  ''' <summary>
  ''' Initializes a new instance of the <see cref="SendCV"/> class.
  ''' </summary>
  Public Sub New(ByRef bedo As BusinessComponent)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Datasource = bedo

  End Sub

  Private Sub SendCV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    BindingSource1.DataSource = targets
    DataGridView1.DataSource = BindingSource1
    With DataGridView1
      .Columns("ContactId").Visible = False
      .Columns("JobNumber").Visible = False
      .Columns("Name").HeaderText = "Client Name"

      .RowHeadersVisible = False
      .ReadOnly = True
      .MultiSelect = True
      .SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End With

    ' contactId may still be Nothing here; Setup runs the lookup once it is assigned.
    If Not String.IsNullOrEmpty(contactId) Then
      GetAttachedCV()
    End If

  End Sub

  Public Property CandidateName As String

  ''' <summary>
  ''' Setup the form to send the specified CV by
  ''' locating the specified CV in the database.
  ''' </summary>
  Public Sub Setup(ByVal Id As String)
    Label3.Text = String.Empty
    contactId = Id
    ' Clearing first means each candidate starts with an empty recipient list.
    targets.Clear()
    GetAttachedCV()
    BindingSource1.ResetBindings(False)

  End Sub

  Private Shared Function SqlText(ByVal value As String) As String
    ' Doubling single quotes lets the value sit inside a SQL string literal, so O'Neil becomes
    ' O''Neil; Nothing becomes an empty string.
    Return If(value, String.Empty).Replace("'", "''")
  End Function

  Private Sub GetAttachedCV()
    Dim SqlCmd = String.Format("Select Ref from Attachments where (AttachmentType=21 OR AttachmentType=40) AND Id='{0}'", SqlText(contactId))
    Dim RefNo = RRdata.DataServer.SQLQuery(SqlCmd)
    ' Only the first matching attachment is used as the CV.
    If RefNo.rows.count = 0 Then
      MessageBox.Show("There are no public CVs to send")
      ' Clicking Button2 raises CloseForm, so the host closes the dialog when there is nothing to
      ' send.
      Button2.PerformClick()
      Exit Sub
    Else
      ' The label shows only the file name, while CVToSend keeps the full Ref for the attachment.
      Label3.Text = Path.GetFileName(RefNo.rows(0)(0))
      CVToSend = RefNo.rows(0)(0).ToString
    End If
  End Sub

  Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter, Label2.DragEnter, Me.DragEnter
    ' Any drag is accepted here; filtering happens on drop.
    e.Effect = DragDropEffects.All
  End Sub

  Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop, Label2.DragDrop, Me.DragDrop
    Dim obj As DataObject = e.Data
    If obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
      ' Data is expected as "kind,key", e.g. "1,J123" gives b(0)="1" and b(1)="J123". Other kinds
      ' add nothing but still refresh the grid.
      Dim b As String() = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
      Select Case b(0)
        Case "0"
          Dim Dr = Datasource.FindContact(b(1))
          If Dr IsNot Nothing Then
            Dim st As New SendTarget With {.ContactId = Dr(0).ToString,
                                           .Email = Dr("Email").ToString,
                                           .Name = Dr("DisplayName").ToString,
                                           .Company = Dr("Company").ToString,
                                           .JobNumber = String.Empty,
                                           .Vacancy = "Spec CV"}
            targets.Add(st)
          Else
            ' A missing contact exits before the grid refresh.
            Exit Sub
          End If
        Case "1"
          Dim SqlCmd = String.Format("Select JobNumber, DisplayName, ContactId,Company,JobTitle From Vacancies Where JobNumber='{0}'", SqlText(b(1)))
          Dim Rst = RRdata.DataServer.SQLQuery(SqlCmd)
          If Rst.rows.count = 0 Then
            Exit Sub
          Else
            Dim Dr = Rst.rows(0)
            ' In a With initializer, .ContactId refers to the value just assigned above, so the
            ' email is fetched from Contacts for the vacancy's contact.
            Dim st As New SendTarget With {.JobNumber = Dr(0).ToString,
                                          .ContactId = Dr("ContactId").ToString,
                                          .Email = RRdata.DataServer.GetItem("Contacts", .ContactId, "Email"),
                                          .Name = Dr("DisplayName").ToString,
                                          .Company = Dr("Company").ToString(),
                                          .Vacancy = Dr("JobTitle").ToString()}
            targets.Add(st)
            Rst.dispose()
          End If
      End Select

    End If
    BindingSource1.ResetBindings(False)
  End Sub

  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


    SendCVs()
    RaiseEvent CloseForm()
  End Sub

  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    RaiseEvent CloseForm()
  End Sub

  Private Sub SendCVs()
    Dim entity As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)

    entity.MailSubject(String.Format("CV of {0}", Me.CandidateName))
    entity.LogSubject(String.Format("Sent CV of {0}", Me.CandidateName))
    entity.AddAttachment(CVToSend, contactId, -1, String.Empty)
    entity.SetIndividualEmails(True)
    entity.LogRecipient(contactId, "Candidate")
    entity.IsGDPR = False
    ' The handler is attached before recipients are added, and journaling waits for SendCompleted.
    AddHandler entity.SendCompleted, AddressOf OnSendCompleted
    For Each t In targets
      ' Targets without an email are skipped here and again in OnSendCompleted, so count and
      ' journal rows match the same set.
      If Not String.IsNullOrEmpty(t.Email) Then
        entity.Recipient(t.ContactId, t.Email)
        If Not String.IsNullOrEmpty(t.JobNumber) Then
          entity.LogRecipient(t.JobNumber, "Vacancy")
        End If
        count += 1
      End If
    Next
  End Sub

  Private Sub OnSendCompleted()
    Dim Sqlcmd As String = Nothing
    ' One ISO-formatted date fills both EventDate and RegDate.
    Dim datestring As String = Date.Today.ToString("yyyy-MM-dd")
    If count <> 0 Then
      For Each t In targets
        If Not String.IsNullOrEmpty(t.Email) Then
          Dim eventid As String = RSObjectModel.Application.Factory.GetStringKey
          Dim eventtype As Integer
          ' Targets without a job number, from contact drops, get type 9; vacancy targets get 27.
          If String.IsNullOrEmpty(t.JobNumber) Then
            eventtype = 9
          Else
            eventtype = 27
          End If
          ' Each row gets a fresh EventId. The JobNumber goes into Type, the candidate into
          ' EntityId and the target contact into Name.
          Sqlcmd = String.Format("Insert Into Journal (EventId,EventDate,Event,Username,Type,EntityId,Name,RegDate) 
                          Values('{0}','{1}',{2},'{3}', '{4}', '{5}','{6}','{7}')",
                                 eventid, datestring, eventtype, SqlText(RSObjectModel.Application.LoginName), SqlText(t.JobNumber), SqlText(Me.contactId), SqlText(t.ContactId), datestring)
          RRdata.DataSave.SQLNonQuery(Sqlcmd)

        End If
      Next

    End If
  End Sub
  ''' <summary>
  ''' This event is raised after sending, on cancel and when no CV is found.
  ''' </summary>
  Public Event CloseForm()
End Class

''' <summary>
''' Each SendTarget is one grid row; its property names must match the column names used in
''' SendCV_Load.
''' </summary>
Public Class SendTarget
  Property ContactId As String
  Property Name As String
  Property Company As String
  Property Email As String
  Property JobNumber As String
  Property Vacancy As String

End Class
