' Switches the email's content source when a tab is chosen and imports recipients from an Excel
' workbook. Choosing a tab clears the email item's content and sets its source from the tab
' caption; the HTML tab embeds a rich text editor form the first time it is shown. The import
' button asks for a file, and GetExcelData2 loads the workbook into dsInput. The import loop then
' turns each row of the first sheet into a recipient through RecipObj and splits the name into
' first and last names. A check item marks the email as special and calls DoNotSendCandidates on
' RecipientsObj.
Imports System.IO
Imports ExcelDataReader

Partial Public Class Emailer2
    Inherits System.Windows.Forms.Form

#Region "Public Variables"
    Public RecipientsObj As Recipients

#End Region

    Private EmailItem1 As EmailItem

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents BarCheckItem16 As DevExpress.XtraBars.BarCheckItem

#Region "Contructors"

#End Region


#Region "Properties"

#End Region


#Region "Declarations"

    'Sent after the email has been created and passed back to the host application. It is up to the 
    'host application to perform the actual task of sending the email.
    Public Delegate Sub EmailerReadyEventHandler(emailer As Emailer2)

    'Called after sending is completed
    Public Delegate Sub SendCompletedEventHandler()

    Public Enum MailService
        Outlook
        Direct
        SendGrid
    End Enum
#End Region

#Region "Events"

#End Region

#Region "Routines"

    Friend RichTextEditor1 As RichTextEditor

    Private Sub TabControl1_Selected(sender As System.Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected

        ' Every tab change clears both content fields, so content loaded under the previous source
        ' is dropped.
        EmailItem1.ContentFile = ""
        EmailItem1.Content = String.Empty

        ' Cases match the tab's caption text, so changing a tab's Text stops its case from being
        ' taken.
        Select Case TabControl1.SelectedTab.Text
            Case "Word Type Content"
                EmailItem1.Source = Emailer2.EmailContentSource.WordFile
            Case "HTML Content"
                EmailItem1.Source = Emailer2.EmailContentSource.Memory

                ' The editor is built only on the first visit and is reused on later ones.
                If RichTextEditor1 Is Nothing Then
                    RichTextEditor1 = New RichTextEditor()
                    With RichTextEditor1

                        ' A Form must be non-top-level before it can be added to another control's
                        ' Controls collection, or Add throws.
                        .TopLevel = False
                        .Location = New Point(0, 0)

                        .Dock = DockStyle.Fill

                        .FormBorderStyle = Windows.Forms.FormBorderStyle.None


                        .Visible = True
                        .Show()
                        TabPage2.Controls.Add(RichTextEditor1)
                    End With
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Formats other than the three listed leave the selection as it is; a change of selection
    ''' raises Selected and so runs TabControl1_Selected.
    ''' </summary>
    Public Sub ShowTab(format As String)
        Select Case format
            Case "html"
                TabControl1.SelectedTab = TabPage1
            Case "richtext"
                TabControl1.SelectedTab = TabPage2
            Case "wordfile"
                TabControl1.SelectedTab = TabPage3
        End Select

    End Sub

#End Region

    Private dsInput As DataSet
    Private Sub BarButtonItem6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick

        Try

            If OpenFileDialog1 Is Nothing Then
                OpenFileDialog1 = New OpenFileDialog
            End If

            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

            OpenFileDialog1.Filter = "Excel Files|*.xls;*.xlsx"
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select an Excel Spreadsheet File"
            OpenFileDialog1.Multiselect = False

            Dim DResult As DialogResult = OpenFileDialog1.ShowDialog()
            If DResult = Windows.Forms.DialogResult.Cancel Then
                OpenFileDialog1.Dispose()
                Exit Sub
            End If

            ' GetExcelData2 catches every error, shows it and returns False, so a bad file ends
            ' the import.
            If GetExcelData2(OpenFileDialog1.FileName) = False Then
                OpenFileDialog1.Dispose()
                Exit Sub
            End If


            OpenFileDialog1.Dispose()

            Dim obj As Object

            ' Only the first sheet is read, and with the header row on, its first spreadsheet row
            ' supplies column names and is not imported; column 0 is treated as the name.
            For Each RowItem As DataRow In dsInput.Tables(0).Rows

                obj = RecipObj.AddRecipientFromExcel(RowItem.Item(0).ToString, RowItem.Item(1).ToString)
                ' A row is skipped when AddRecipientFromExcel returns Nothing.
                If obj Is Nothing Then Continue For

                ' Splitting on single spaces gives "Mary Ann Lee" three parts, so FirstName is
                ' "Mary" and LastName is "Lee". An empty name still yields one empty element, so
                ' Case 1 sets both names to "". Case 0 is never reached.
                Dim names() As String = RowItem.Item(0).ToString.Split(" "c)
                Select Case names.Length
                    Case 0
                        obj.FirstName = ""
                        obj.LastName = ""
                    Case 1
                        obj.FirstName = names(0)
                        obj.LastName = ""
                    Case 2
                        obj.FirstName = names(0)
                        obj.LastName = names(1)
                    Case Is > 2
                        obj.FirstName = names(0)
                        obj.LastName = names(names.Length - 1)
                End Select

            Next

            If dsInput IsNot Nothing Then
                dsInput.Dispose()
            End If

            DataGridView1.Show()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Function GetExcelData2(filename As String) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor

            ' With no FileShare given, sharing is None, so a file held open elsewhere fails and
            ' the import ends after the error is shown.
            Using stream = File.Open(filename, FileMode.Open, FileAccess.Read)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    ' UseColumnDataType False leaves the columns untyped. The values are read
                    ' through ToString when rows are imported.
                    Me.dsInput = reader.AsDataSet(New ExcelDataSetConfiguration() With {.UseColumnDataType = False, .ConfigureDataTable = Function(tablereader) New ExcelDataTableConfiguration() With {.UseHeaderRow = True}})
                End Using
            End Using


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        Finally
            ' The Finally block restores the cursor on both the success path and the error path.
            Cursor.Current = Cursors.Default
        End Try

    End Function

    Private Sub BarCheckItem16_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem16.CheckedChanged
        ' Unchecking only clears the flag; RecipientsObj is not called again.
        If BarCheckItem16.Checked = True Then
            EmailItem1.IsSpecEmail = True
            RecipientsObj.DoNotSendCandidates()
            DataGridView1.Refresh()
        Else
            EmailItem1.IsSpecEmail = False
        End If
    End Sub
End Class
