''' <summary>
''' Re-skills the candidate records of one sector on the data service (ReSkillCandidates). It is
''' shown modeless, so other work can go on meanwhile.
''' </summary>
Public Class ReSkill2
    Private Sub ReSkill2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.DisplayMember = "Sector"
        ComboBox1.DataSource = RRdata.menuSource.Sectors
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ComboBox1.Text = "" Then Exit Sub
        If MessageBox.Show("Re-skill all the candidates in " & ComboBox1.Text & " ?", "Re-skill", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            Label2.Text = RRdata.DataSave.ReSkillCandidates(ComboBox1.Text).ToString & " candidates re-skilled"
        Catch ex As Exception
            Label2.Text = "Your Data Service may not support re-skilling"
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ' Shown modeless, so the Cancel result alone does not close it.
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class
