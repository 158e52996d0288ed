' Loads the contacts on one named type-5 hot list into a table kept across calls, and checks the
' database schema for optional columns. ListViewModel builds its query text once when constructed,
' and GetData fills in the list name. The first load keeps the returned table, and later loads
' refill that same object in place. DBStatus runs its column checks once, on construction.
Imports RSDataSave2
Imports RSObjectModel.Controller
Imports System.Data.SqlClient
Imports System.Text

Public Class ListViewModel
    Private Controller As Controller

    Public Sub New()
        Controller = ControllerObj
        ' Field initializers run before this body, so the four fragments are set here; joined,
        ' they give one query whose {0} placeholder GetData fills.
        sqlString.Append(sql1)
        sqlString.Append(sql2)
        sqlString.Append(sql3)
        sqlString.Append(sql4)
    End Sub

#Region "Private Properties"
    Private dt As DataTable
    Private sql1 As String = "SELECT HotLists.HotListId, HotLists.ObjectId, HotLists.HotListName, Contacts.DisplayName, Contacts.JobTitle, "
    Private sql2 As String = "Contacts.ContactStatus, Contacts.Location, Contacts.PostCode, Contacts.MobileTel "
    Private sql3 As String = "FROM HotLists INNER JOIN Contacts ON HotLists.ObjectId = Contacts.ContactId "
    Private sql4 As String = "WHERE (HotLists.Type = 5) AND (HotListName = '{0}')"
    Private sqlString As StringBuilder = New StringBuilder
#End Region

#Region "Public Properties"
    Public ReadOnly Property ListData As DataTable
        Get
            Return dt
        End Get
    End Property
#End Region

    Public Function GetData(Id As String) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Apostrophes are doubled so the name stays inside its quoted literal, e.g. O'Neil
            ' becomes O''Neil.
            Dim safeId As String = If(Id, "").Replace("'", "''")

            If dt Is Nothing Then
                dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlString.ToString, safeId))
                dt.TableName = "TempLists"
            Else
                ' Clearing and merging keeps the same DataTable instance behind ListData; without
                ' Clear, the new rows would be added to the old ones.
                dt.Clear()
                dt.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlString.ToString, safeId)))
            End If

            Return True
        Catch ex As Exception
            ' If the query fails after Clear, the table stays empty and False is returned.
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
End Class

Public Class DBStatus
    Public Property PendingPostcode As Boolean
    Public Property CanText As Boolean

    Public Sub New()
        CheckDB()
    End Sub

    Private Sub CheckDB()
        Dim sql As String
        Dim dt As DataTable

        'check for pending postcodes
        sql = "select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='PendingContracts'"
        dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)
        PendingPostcode = False

        For Each r As DataRow In dt.Rows
            ' Lowercasing lets "PostCode" match; if the table doesn't exist, no rows come back and
            ' the flag stays False.
            If String.Equals(r(0).ToString.ToLower, "postcode") Then
                PendingPostcode = True
                Exit For
            End If
        Next
        dt.Dispose()

        'check for cantext field
        sql = "select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='Contacts'"
        dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)
        CanText = False

        For Each r As DataRow In dt.Rows
            If String.Equals(r(0).ToString.ToLower, "cantext") Then
                CanText = True
                Exit For
            End If
        Next
        dt.Dispose()
    End Sub
End Class
