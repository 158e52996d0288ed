''' <summary>
''' The interview dialog for a row already on the data server (Interviews2): the row is read by
''' its key and saved back on OK.
''' </summary>
Public Class InterviewEdit
    Inherits NewInterview

    Private ReadOnly dsInterview As New DataSet

    Public Sub New(Id As String, isNew As Boolean)
        MyBase.New()
        dsInterview.Merge(RRdata.DataServer.SelectFromTable("Interviews", String.Format("InterviewId = '{0}'", Id.Replace("'", "''"))))
        dsInterview.AcceptChanges()
        If dsInterview.Tables.Count = 0 OrElse dsInterview.Tables(0).Rows.Count = 0 Then Exit Sub
        dsInterview.Tables(0).TableName = "Interviews"
        interview = dsInterview.Tables(0).Rows(0)
        IsNewInterview = isNew
    End Sub

    Protected Overrides Function Commit() As Boolean
        If Not dsInterview.HasChanges Then Return True
        Dim result As String = RRdata.DataSave.SaveData(dsInterview.GetChanges)
        If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show(result)
            Return False
        End If
        dsInterview.AcceptChanges()
        Return True
    End Function
End Class
