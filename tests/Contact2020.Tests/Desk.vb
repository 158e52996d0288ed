' Test helper: the main window's document area (Workspace) with a logged-in user, records put on
' the data server, and the Contact2020 window's parts found by name.
Public Module Desk
    Public Tabs As TabController

    Public Sub Open()
        If Tabs IsNot Nothing Then Return
        Workspace.Open()
        Tabs = Workspace.Controller
        Dialogs.LogIn("Admin", "admin")
    End Sub

    Public Sub AddContact(id As String, descriptor As Integer, name As String)
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Company, JobTitle, Type, UserId, Comments) " &
            "Values ('{0}', {1}, '{2}', 'First', 'Last', 'Acme', 'Analyst', 'T', 'U1', 'Note on {2}')", id, descriptor, name))
    End Sub

    Public Function Query(sql As String) As DataTable
        Return RRdata.DataServer.SQLQuery(sql)
    End Function

    ' Opens the contact as the contacts list does and returns its window.
    Public Function OpenContact(id As String, name As String) As Global.Contact2020.Form1
        CType(RSObjectModel.Application.Factory, Factory).Contact3Obj(id, name)
        Return Window(id)
    End Function

    Public Function Window(id As String) As Global.Contact2020.Form1
        Dim doc = RSObjectModel.Application.Documents.Cast(Of RSObjectModel.Document).FirstOrDefault(Function(d) d.RSType = "Contact" AndAlso CStr(d.Id) = id)
        Return If(doc Is Nothing, Nothing, CType(doc.Inspector, Global.Contact2020.Form1))
    End Function

    Public Function Part(form As Control, name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    ' The names of the forms in a pane of the split container, the front one first.
    Public Function Pane(form As Control, number As Integer) As List(Of String)
        Dim split = CType(Part(form, "SplitContainerControl1"), SplitContainer)
        Dim panel = If(number = 1, split.Panel1, split.Panel2)
        Return panel.Controls.Cast(Of Control).Select(Function(c) c.Name).ToList()
    End Function

    ' Every cell text shown in the grids under a control.
    Public Function GridTexts(control As Control) As List(Of String)
        Dim texts As New List(Of String)
        For Each grid In control.Controls.Find("DataGridView1", True).OfType(Of DataGridView)()
            For Each row As DataGridViewRow In grid.Rows
                texts.AddRange(row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(If(c.FormattedValue, ""))))
            Next
        Next
        Return texts
    End Function

    ' Runs a step, giving each modal form it opens the answer given, and returns the forms'
    ' class names with their message texts.
    Public Function Answer(result As DialogResult, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dialogs.Handling(Sub(f)
                             Dim text = Dialogs.MessageText(f)
                             seen.Add(f.GetType().Name & If(text Is Nothing, "", ": " & text))
                             f.DialogResult = result
                         End Sub, action)
        Return seen
    End Function
End Module
