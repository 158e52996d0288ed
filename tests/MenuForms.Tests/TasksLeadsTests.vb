' Drives real forms inside the test process and checks what reaches the database. Protected
' handlers such as OnKeyDown and OnCellDoubleClick are invoked through reflection to stand in for
' key presses and clicks. Dialogs.Handling answers the modal dialog that a handler opens. The
' constructor gives every test the same login, which the saved task's Username and the Closed
' Leads title are checked against. The leads test seeds its rows with SQL and then reads the
' tracker's private listing panel after each toolbar button.
Imports System.Reflection

' The diary's task list and the Leads Tracker's lists.
<Collection("Server")>
Public Class TasksLeadsTests
    Public Sub New(server As ServerFixture)
        ' The data layer and the application object each hold a login, so both are set to Admin.
        RRdata.sLogInName = "Admin"
        RRdata.userId = "U1"
        RSObjectModel.Application.LoginName = "Admin"
    End Sub

    ' A task typed into the diary's task box, opened with a double-click, edited in its dialog and OK'd.
    <Fact>
    Public Sub ATypedTaskIsEditedAndSavedThroughItsDialog()
        NewDiary()
        Using tasks = Shown(New TasksForm)
            tasks.ShowTasks(Date.Today)
            tasks.TextBox1.Text = "Ring Bob"
            ' Enter in the task box adds the typed task, and the double-click below targets column
            ' 1 of row 0, which is expected to be that task.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tasks.TextBox1, {New KeyEventArgs(Keys.Enter)})
            Dim closedByOK As Boolean
            ' The handler acts only on a visible DiaryEntry, so any other box it is called for
            ' passes untouched.
            Dialogs.Handling(Sub(box)
                                 Dim entry = TryCast(box, DiaryEntry)
                                 If entry Is Nothing OrElse Not entry.Visible Then Return
                                 entry.TextBox3.Text = "Ring Bob back"
                                 entry.ValidateChildren()
                                 entry.Button1.PerformClick()
                                 ' A dialog still visible after OK means OK was refused, and
                                 ' closedByOK then fails the test.
                                 closedByOK = Not entry.Visible
                                 ' An OK that does nothing leaves the dialog open; Cancel ends it.
                                 If entry.Visible Then entry.Button2.PerformClick()
                             End Sub, Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tasks.DataGridView1, {New DataGridViewCellEventArgs(1, 0)}))
            Assert.True(closedByOK)
        End Using
        ' LIKE 'Ring Bob%' matches both the typed subject and the edited one, so the assertion
        ' shows which one was stored.
        Dim saved As DataRow = RRdata.DataServer.SQLQuery("Select Subject, Type, Username From DiaryTable Where Subject Like 'Ring Bob%'").Rows(0)
        Assert.Equal({"Ring Bob back", "2", "Admin"}, saved.ItemArray.Select(Function(v) v.ToString))
    End Sub

    ' Leads Tracker: Closed Leads and All Closed Leads list a closed lead, not the open one.
    <Fact>
    Public Sub AClosedLeadIsListedUnderClosedLeadsAndAllClosedLeads()
        ' {0:yyyy-MM-dd} fills all three date columns of both rows with today's date; LO1 is open
        ' (Closed 0) and LC1 is closed (Closed 1), both under Admin.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Leads (LeadId, LeadDate, Username1, Closed, Company, LastUpdated, NextContactDate, FeeShare1, FeeShare2, PotentialFee) Values " &
                                    "('LO1', '{0:yyyy-MM-dd}', 'Admin', 0, 'Open Co', '{0:yyyy-MM-dd}', '{0:yyyy-MM-dd}', 0, 0, 0), ('LC1', '{0:yyyy-MM-dd}', 'Admin', 1, 'Shut Co', '{0:yyyy-MM-dd}', '{0:yyyy-MM-dd}', 0, 0, 0)", Date.Today))
        InDocumentArea(Sub()
                           ' Form1 is built only to reach its Tools menu; the tracker it opens
                           ' stays the active document after Form1 is disposed.
                           Using main As New Form1
                               main.ToolsToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Leads Tracker").PerformClick()
                           End Using
                           Dim tracker = CType(RSObjectModel.Application.ActiveDocument.Inspector, LeadsForm2)
                           Dim listing = CType(GetType(LeadsForm2).GetField("listing", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tracker), LeadsList)
                           ' A function, so the label and rows are read again after each button,
                           ' for example "Closed Leads - Admin: Shut Co".
                           Dim listed = Function() listing.ToolStripLabel1.Text & ": " & String.Join(", ", listing.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Company").Value))
                           tracker.ToolStripButton5.PerformClick()
                           Assert.Equal("Closed Leads - Admin: Shut Co", listed())
                           tracker.ToolStripButton8.PerformClick()
                           Assert.Equal("All Closed Leads: Shut Co", listed())
                       End Sub)
    End Sub
End Class
