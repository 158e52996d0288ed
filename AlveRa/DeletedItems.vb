' Lists the items held in the "Deleted" folder of RRdata.DataFiles and lets the user recover one
' by double-clicking it. Load shows each file's name without its extension. A double-click
' rebuilds the ".xml" path from that name and copies the file to a local temp file through
' RRdata.FileServer. After the user confirms, it reads the XML into an empty dataset and hands the
' dataset's changes to RRdata.DataSave.SaveData.
Imports System.IO
Imports System.Data.SqlClient
Imports AlveRa.InitialSetup
Imports VB = Microsoft.VisualBasic
Imports System.Data


Public Class DeletedItems
    Private Sub DeletedItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.SelectionMode = SelectionMode.One
        Dim folder = "Deleted"
        Dim deletedItems As ArrayList = RRdata.DataFiles.GetFilesInFolder(folder)
        deletedItems.Sort()

        For Each s As String In deletedItems
            ListBox1.Items.Add((Path.GetFileNameWithoutExtension(s)))
        Next
        ' The count comes from the returned file list, so it matches the number of entries added
        ' above.
        Label2.Text = deletedItems.Count.ToString + " items"
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItem Is Nothing Then
            Return
        End If
        Dim selectedItem As String = ListBox1.SelectedItem.ToString
        If String.IsNullOrEmpty(selectedItem) Then
            Return
        Else
            Dim rsDataset As DataSet = Nothing
            Dim localfilepath As String = Nothing
            Try
                ' The list holds bare names, so the folder and extension are added back: "Widget"
                ' becomes "Deleted\Widget.xml".
                Dim filepath As String = "Deleted\" + selectedItem.Trim + ".xml"
                If Not RRdata.DataFiles.FileExists(filepath) Then
                    MessageBox.Show("Item not found - please check the name")
                    Return
                End If
                ' An empty result from the temp copy is treated as a failed read.
                localfilepath = RRdata.FileServer.ToTempFile(filepath)
                If String.IsNullOrEmpty(localfilepath) Then
                    MessageBox.Show("Error reading recovery file")
                    Return
                Else
                    If MessageBox.Show("Are you sure you want to recover " + selectedItem + " ?", "Recover Deleted", MessageBoxButtons.YesNo) = DialogResult.No Then
                        Return
                    End If
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    rsDataset = RRdata.DataServer.GetEmptyDataSet()
                    ' IgnoreSchema loads only data that fits the tables of the empty dataset. Rows
                    ' loaded this way are marked Added, so GetChanges returns them for saving.
                    rsDataset.ReadXml(localfilepath, XmlReadMode.IgnoreSchema)
                    Dim msg As String = RRdata.DataSave.SaveData(rsDataset.GetChanges)
                    MessageBox.Show("Item Recovered " + msg)
                End If
            Catch ex As Exception
                ' Shows the full exception text, including the stack trace.
                MessageBox.Show(ex.ToString)
            Finally
                ' Runs on every exit, including the early returns, so the wait cursor never
                ' sticks; the temp copy and the dataset are released here as well.
                Windows.Forms.Cursor.Current = Cursors.Default
                If rsDataset IsNot Nothing Then
                    rsDataset.Dispose()
                End If
                If Not String.IsNullOrEmpty(localfilepath) Then
                    File.Delete(localfilepath)
                End If
            End Try
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
