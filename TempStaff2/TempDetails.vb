''' <summary>
''' The operative panel under the operatives list: the contact details of the operative last opened
''' with details shown.
''' </summary>
Public Class TempDetails
    Inherits TextBox

    Public Sub New(ctrl As Controller)
        Multiline = True
        [ReadOnly] = True
        ScrollBars = ScrollBars.Vertical
        ' The panel keeps no state of its own: it is rewritten each time the controller raises
        ' ShowOperativeDetails.
        AddHandler ctrl.ShowOperativeDetails, AddressOf OnShowOperativeDetails
    End Sub

    Private Sub OnShowOperativeDetails(contactId As String)
        Try
            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.GetContact(contactId)
            ' When no contact is found, the panel is cleared rather than left showing the previous
            ' operative.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                Text = ""
                Return
            End If
            Dim dr As DataRow = dt.Rows(0)
            ' Empty fields still take their line, so the panel always has six lines, some of them
            ' blank.
            Text = String.Join(Environment.NewLine, dr("DisplayName").ToString, dr("JobTitle").ToString, dr("ContactStatus").ToString,
                               "Mobile: " & dr("MobileTel").ToString, "Email: " & dr("Email").ToString, dr("Location").ToString)
        Catch ex As Exception
            ' Any error is shown in a message, so the event does not throw back into the
            ' controller.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
