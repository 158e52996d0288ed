' Embeds a Kanban2 form as a borderless child filling Panel1, after the constructor makes a new
' BusinessComponent the active document's data object. CloseQuery clears both references and
' always returns True.
Imports RSBusinessObjects.BusinessComponent

Public Class LonglistKanban
    Private Datasource As New BusinessComponent

    Public Kanban2 As New Kanban2
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RSObjectModel.Application.ActiveDocument.DataObject = Datasource
    End Sub

    Private Sub LonglistKanban_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'set up kanban
        With Kanban2
            ' Must be False before the form is added to Panel1.Controls, which rejects top-level
            ' forms.
            .TopLevel = False
            .Location = New System.Drawing.Point(0, 0)
            .Dock = DockStyle.Fill
            .FormBorderStyle = FormBorderStyle.None
            .Visible = True
            .BackColor = Color.Gainsboro
            .Show()
        End With
        Panel1.Controls.Add(Kanban2)

    End Sub

    Public Function CloseQuery() As Boolean
        Kanban2 = Nothing
        Datasource = Nothing
        Return True
    End Function
End Class
