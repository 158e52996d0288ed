''' <summary>
''' Shows the DataSet from a BusinessComponent in a grid, saves it as schema-less XML, and reports
''' the state of a selected row. The constructor hands this form to the component through
''' RegisterForClose; CloseDown detaches the menu handlers, releases the component and dialog, and
''' closes the form.
''' </summary>
Public Class DataEditor
    Inherits System.Windows.Forms.Form
    Private DataSource As BusinessComponent
    Private dsData As System.Data.DataSet
    Public Sub New(ByRef dsource As BusinessComponent)
        MyBase.New()
        InitializeComponent()
        DataSource = dsource
        DataSource.RegisterForClose(Me) 'attach to this business component
    End Sub

    Private Sub DataEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure here leaves dsData as Nothing, which the save handler checks before writing.
        Try
            dsData = DataSource.GetDataSet
            DataGrid1.DataSource = dsData
        Catch
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.DefaultExt = ".xml"
        SaveFileDialog1.Title = "Select a data file"
        If dsData IsNot Nothing AndAlso SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            dsData.WriteXml(SaveFileDialog1.FileName, System.Data.XmlWriteMode.IgnoreSchema)
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim i As Integer
        Try
            ' Grid index i doubles as the table row index; only the first selected row is
            ' reported, and any error, such as dsData being Nothing, is ignored.
            For i = 0 To dsData.Tables(DataGrid1.DataMember).Rows.Count - 1
                If DataGrid1.IsSelected(i) Then
                    MessageBox.Show(dsData.Tables(DataGrid1.DataMember).Rows(i).RowState.ToString())
                    Exit Sub
                End If
            Next
        Catch
        End Try
    End Sub


    Public Sub CloseDown()
        RemoveHandler MenuItem1.Click, AddressOf MenuItem1_Click
        RemoveHandler MenuItem3.Click, AddressOf MenuItem3_Click
        DataSource = Nothing
        If SaveFileDialog1 IsNot Nothing Then
            SaveFileDialog1.Dispose()
        End If
        Me.Close()
    End Sub
End Class
