' The Contact2020 window's More Details keeps a number as the contact window does (as typed in its
' template column, digits only), so the name box's number search finds it once saved.
<Collection("Server")>
Public Class MoreDetailsTests
    Public Sub New(server As ServerFixture)
        Desk.Open()
    End Sub

    <Fact>
    Public Sub AMobileEnteredInMoreDetailsIsFoundByTheNameBoxsNumberSearch()
        Desk.AddContact("MD1", 2, "Mona Details")
        Dim form = Desk.OpenContact("MD1", "Mona Details")
        Dialogs.Handling(Sub(f)
                             Dim more = TryCast(f, ContactMore)
                             If more Is Nothing Then Return
                             more.TableLayoutPanel1.Controls("MobileTel").Text = "07700 900 789"
                             more.Button1.PerformClick()
                         End Sub, Sub() CType(Desk.Part(form, "AccordionControlElement3"), Button).PerformClick())
        Assert.Equal({"Contact record saved"}, Dialogs.Answering(Sub() CType(Desk.Part(form, "AccordionControlElement15"), Button).PerformClick()))
        Using list As New AllContacts
            ' the name box's "07700 900 789" without its spaces (Form1.Button1_Click)
            list.MobileQuery("07700900789")
            Assert.Equal({"Mona Details"}, CType(list.BindingSource1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("DisplayName").ToString))
        End Using
        Assert.Equal("07700 900 789", Desk.Query("Select MobileTelTemplate From Contacts Where ContactId = 'MD1'").Rows(0)(0))
    End Sub
End Class
