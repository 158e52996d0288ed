''' <summary>
''' Edits a record's access list. AccessList holds the ticked teams' codes after OK, or the
''' passed-in list otherwise.
''' </summary>
Public Class TeamsList

    Dim accessControlList As String = "" ' access code

    Private dvTeams As DataView ' view of teams

    Public ReadOnly Property AccessList As String
        Get
            Return accessControlList
        End Get
    End Property

    ' constructor
    Public Sub New(ByVal access As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        accessControlList = access ' the current access code for the member record

    End Sub

    ' form fill
    Private Sub TeamsList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' create a data view of the teams
        dvTeams = New DataView(RSObjectModel.Application.CustomTables.Tables("Teams"))
        ' Teams are listed by name, and GetTeamCode maps names back to codes through this same
        ' view.
        dvTeams.Sort = "TeamName ASC"

        Dim index As Integer
        ' list teams, member records with access are checked
        For Each dr As DataRowView In dvTeams
            index = CheckedListBox1.Items.Add(dr("TeamName").ToString) ' get team name
            ' Substring test: a team is ticked if its code appears anywhere in the list.
            If accessControlList.Contains(dr("TeamCode").ToString) Then ' is user on team ?
                CheckedListBox1.SetItemChecked(index, True) ' yes check it
            End If
            index = index + 1

        Next

    End Sub

    ' process the team selection
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Set before closing so ShowDialog returns OK.
        Me.DialogResult = DialogResult.OK
        ' extract all the selected team members
        accessControlList = ""
        ' The list is rebuilt from ticked teams in name order. Ticking none leaves it "".
        For Each l As String In CheckedListBox1.CheckedItems
            accessControlList += GetTeamCode(l)
        Next

        Me.Close() ' close the form


    End Sub

    ' get the team code for the list item name selected
    Private Function GetTeamCode(ByVal teamName As String)

        For Each dr As DataRowView In dvTeams
            ' Names must match exactly; if two teams share a name, the first code is used.
            If dr("TeamName").ToString.Equals(teamName) Then ' yes, get the teams name
                Return dr("TeamCode").ToString ' get team code
            End If
        Next

        ' "" adds nothing to the access list.
        Return "" ' should not get here

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close() ' close the form
    End Sub

End Class
