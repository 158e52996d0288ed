Imports System.ComponentModel

''' <summary>
''' A client's booking request: saved as a PendingContracts row and a "Pending" Availability row
''' that the client view shows as tiles. A request over several days covers each ticked weekday
''' (AllocatedTo 4); a one-day request is a single demand (AllocatedTo 3).
''' </summary>
Public Class PendingDetails
    Private dateToShow1 As Date

    ''' <summary>
    ''' The request being entered; the controller fills in its client and company.
    ''' </summary>
    Public ReadOnly Property PendingContract1 As New PendingContract

    ''' <summary>
    ''' The request's first day, for the client view to move to.
    ''' </summary>
    Public ReadOnly Property DateToShow As Date
        Get
            Return dateToShow1
        End Get
    End Property

    Public Sub New(pendingId As String)
        InitializeComponent()
        With PendingContract1
            .PendingId = If(String.IsNullOrEmpty(pendingId), RSObjectModel.Application.Factory.GetStringKey, pendingId)
            .StartDate = Date.Today
            .EndDate = Date.Today
            .PositionsCount = 1
            .Mon = True
            .Tue = True
            .Wed = True
            .Thu = True
            .Fri = True
        End With
    End Sub

    Private Sub PendingDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PropertyGrid1.SelectedObject = PendingContract1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim p As PendingContract = PendingContract1
        If String.IsNullOrEmpty(p.Position) Then
            MessageBox.Show("Please enter the position")
            Return
        End If
        If p.PositionsCount < 1 Then
            MessageBox.Show("Please enter how many temps are needed")
            Return
        End If
        p.StartDate = p.StartDate.Date
        p.EndDate = If(p.EndDate.Date < p.StartDate, p.StartDate, p.EndDate.Date)
        Dim saved As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            saved = p.Save()
        Finally
            Cursor.Current = Cursors.Default
        End Try
        If Not saved Then
            MessageBox.Show("The booking request could not be saved")
            Return
        End If
        dateToShow1 = p.StartDate
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class

''' <summary>
''' A booking request with the names the controller fills it by: Company is the company's name and
''' ClientId the requesting client contact.
''' </summary>
Public Class PendingContract
    Inherits PendingObj

    <Browsable(False)>
    Public Property Company As String
        Get
            Return CompanyName
        End Get
        Set(value As String)
            CompanyName = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ClientId As String
        Get
            Return ContactId
        End Get
        Set(value As String)
            ContactId = value
        End Set
    End Property

    ''' <summary>
    ''' Inserts the request and its "Pending" Availability row, the one the client view shows as tiles.
    ''' </summary>
    Public Function Save() As Boolean
        Return InsertRow("PendingContracts", New Dictionary(Of String, Object) From {
            {"PendingId", PendingId}, {"ApproverId", ApproverId}, {"FinanceManagerId", FinanceManagerId}, {"StartDate", StartDate}, {"EndDate", EndDate}, {"Position", Position},
            {"CompanyName", CompanyName}, {"CompanyId", CompanyId}, {"ContactId", ContactId}, {"Notes", Notes},
            {"RequestedBy", RequestedBy}, {"Shift", Shift}, {"ShiftHours", ShiftHours}, {"KeySkill1", KeySkill1},
            {"KeySkill2", KeySkill2}, {"Sitename", Sitename}, {"Postcode", Postcode}, {"PositionsCount", PositionsCount},
            {"Mon", Mon}, {"Tue", Tue}, {"Wed", Wed}, {"Thu", Thu}, {"Fri", Fri}, {"Sat", Sat}, {"Sun", Sun}}) AndAlso
            InsertRow("Availability", New Dictionary(Of String, Object) From {
            {"AvailabilityId", RSObjectModel.Application.Factory.GetStringKey}, {"Designator", "Pending"},
            {"ContactId", ContactId}, {"OperativeId", ""}, {"ContractId", PendingId}, {"CompanyId", CompanyId},
            {"StartDate", StartDate}, {"EndDate", EndDate}, {"DateAvailable", StartDate},
            {"AllocatedTo", If(EndDate > StartDate, 4, 3)}, {"PositionsCount", PositionsCount}})
    End Function

End Class
