Imports System.IO

''' <summary>
''' Ticks the grid columns to show. On OK the caller's dictionary (column name to visible) is
''' updated in place and, when Filename is set, saved as "Name,True" lines to
''' RSFormSettings\Filename in the user's documents, where the lists read it back.
''' </summary>
Public Class SelectCols
    Private ReadOnly columns As Dictionary(Of String, Boolean)

    Public Property Filename As String = ""

    Public Sub New(colsList As Dictionary(Of String, Boolean))
        InitializeComponent()
        columns = colsList
    End Sub

    Friend Shared Sub SaveColumns(fileName As String, cols As Dictionary(Of String, Boolean))
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        File.WriteAllLines(fileName, cols.Select(Function(c) c.Key & "," & c.Value.ToString))
    End Sub

    Private Sub SelectCols_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each column As KeyValuePair(Of String, Boolean) In columns
            CheckedListBox1.Items.Add(column.Key, column.Value)
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            columns(CStr(CheckedListBox1.Items(i))) = CheckedListBox1.GetItemChecked(i)
        Next
        If Not String.IsNullOrEmpty(Filename) Then
            SaveColumns(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "RSFormSettings", Filename), columns)
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
