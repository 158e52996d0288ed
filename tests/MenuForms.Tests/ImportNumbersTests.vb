' Import Data keeps each number as the contact window does (as typed in its template column,
' digits only), so the name box's number search finds an imported candidate's mobile.
<Collection("Server")>
Public Class ImportNumbersTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub AnImportedCandidatesMobileIsFoundByTheNameBoxsNumberSearch()
        Dim sheet As String = IO.Path.Combine(server.Folder, "mobiles.csv")
        IO.File.WriteAllText(sheet, "First Name,Surname,E-mail Address,Mobile" & vbLf & "Imogen,Ibbotson,imogen@example.org,07700 900 456" & vbLf)
        Using form = Shown(New ImportExcel)
            form.OpenSheet(sheet)
            Assert.Contains("1 imported, 0 skipped", Dialogs.Answering(Sub() form.ToolStripButton2.PerformClick()))
        End Using
        Using list As New AllContacts
            ' the name box's "07700 900 456" without its spaces (Form1.Button1_Click)
            list.MobileQuery("07700900456")
            Assert.Equal({"Imogen Ibbotson"}, CType(list.BindingSource1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("DisplayName").ToString))
        End Using
        Assert.Equal("07700 900 456", RRdata.DataServer.SQLQuery("Select MobileTelTemplate From Contacts Where Email = 'imogen@example.org'").Rows(0)(0))
    End Sub
End Class
