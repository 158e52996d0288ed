''' <summary>
''' Holds the current user's team code and decides access to member records from an access list of
''' team codes.
''' </summary>
Public Class AccessControl

    ''' <summary>
    ''' Stays "" when the user row is missing or has no TeamId.
    ''' </summary>
    Private teamLetter As String = "" ' RR team access code

    Public ReadOnly Property TeamCode As String
        Get
            Return teamLetter
        End Get
    End Property

    ' called from frmMain to return the team access for the current user
    Public Sub InitialiseUser()

        Try
            ' get the team ID for this user
            Dim dr As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)

            If Not dr Is Nothing Then

                ' extract the TeamId for this user member
                If String.IsNullOrEmpty(dr("TeamId").ToString) Then ' Not a team member
                    Return
                End If

                ' get the team details row for the user
                Dim rowTeam As DataRow

                ' Get TeamId from this user record
                rowTeam = RSObjectModel.Application.CustomTables.Tables("Teams").Rows.Find(dr("TeamId").ToString)

                teamLetter = rowTeam("TeamCode").ToString ' the team code

            End If

        Catch ex As Exception
            ' Any failure is shown to the user and leaves the team code as it was.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Public Function AllowAccess(ByVal accessList As String) As Boolean

        ' internal function which determine if the current user can access this member record
        ' based on their team access and the access list passed to this function
        Dim rows() As DataRow

        ' An empty list is decided before the admin checks. Access is refused whenever a settings
        ' row has Id 247.
        If String.IsNullOrEmpty(accessList) Then ' new member
            rows = RRdata.dtSettings.Select()
            If rows.Count(Function(p) p("Id") = 247) > 0 Then
                Return False ' not allowed
            Else
                Return True ' don't prevent
            End If
        End If

        If RSObjectModel.Application.Settings.IsAdministrator() Then ' RS admin can always access
            Return True
        End If

        If RSObjectModel.Application.Settings.IsDBAdmin() Then ' RR admin can always access
            Return True
        End If

        ' these next tests general access - membert team or not
        If accessList.Contains(teamLetter) Then ' found the users code in the access list
            Return True
        Else
            Return False ' not allowed access
        End If

    End Function

    ' routine to add this users team code if not already in list
    Public Function AddTeamCode(ByVal accessList As String) As String

        'If it's a SuperUser then we want to leave the accees list alone
        Dim accessControlListString As String

        accessControlListString = accessList

        ' Nothing becomes "" so Contains and the join below work on a string.
        If String.IsNullOrEmpty(accessControlListString) Then
            accessControlListString = ""
        End If

        ' Only administrators get the list back unchanged; DB admins still have their code added.
        If RSObjectModel.Application.Settings.IsAdministrator() Then
            ' superuser so don't mess with security
            Return accessControlListString
        End If

        'If the correct team code is already in the string then we don;t want to do anything
        If accessControlListString.Contains(teamLetter) Then
            Return accessControlListString
        End If

        'if not in the string then add thew current users team code
        accessControlListString = accessControlListString & teamLetter
        ' Codes are joined with no separator, e.g. "AB" plus "C" gives "ABC".
        Return accessControlListString
    End Function


    ' Routine to return the access control list code for the user logged in
    Public Function GetTeamCode() As String

        ' admin and non team members have access to all members so list is empty
        If RSObjectModel.Application.Settings.IsAdministrator() Then
            ' An empty code means no team limit for admins.
            Return ""
        End If

        If RSObjectModel.Application.Settings.IsDBAdmin() Then
            Return ""
        End If

        Return teamLetter

    End Function

End Class
