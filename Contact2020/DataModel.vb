''' <summary>
''' Loads one contact and its logs, skills, attachments and interviews into the data set of the
''' business component it is handed, so the panels built by the factory see the rows.
''' </summary>
Public Class DataModel
    Private Datasource As Object
    Private dsData As DataSet
    Private contactId As String

    Public Sub New(ds As Object)
        Datasource = ds
        dsData = Datasource.GetDataSet
    End Sub

    ''' <summary>
    ''' Returns the business component's contact object, or Nothing when the contact is not found.
    ''' </summary>
    Public Function GetContactData(Id As String) As Object
        contactId = Id
        Datasource.ActiveObject = Id
        If Not Load("Contacts", Function() RSObjectModel.Application.DataService.DataServer.GetContact(Id)) Then Return Nothing
        Return Datasource.GetContactObj(Id)
    End Function

    Public Sub GetLogData()
        Load("LogItems", Function() RSObjectModel.Application.DataService.DataServer.GetContactLogs(New ArrayList From {contactId}))
    End Sub

    Public Sub GetSkillInstances()
        Load("SkillInstances", Function() Query("Select * From SkillInstances Where ObjectId='{0}'"))
    End Sub

    Public Sub GetAttachments()
        Load("Attachments", Function() Query("Select * From Attachments Where Id='{0}'"))
    End Sub

    Public Sub GetInterviews()
        Load("Interviews", Function() Query("Select * From Interviews Where CandidateId='{0}' Order By RegDate DESC"))
    End Sub

    ''' <summary>
    ''' Turns the contact into another type (1 client, 2 candidate) and saves the Contacts table.
    ''' </summary>
    Public Sub ChangeType(descriptor As Integer, typeName As String)
        Dim dr As DataRow = dsData.Tables("Contacts").Rows.Find(contactId)
        If dr Is Nothing Then Return
        dr("Descriptor") = descriptor
        dr("Type") = typeName
        dr.EndEdit()
        Datasource.SaveTable("Contacts")
    End Sub

    ''' <summary>
    ''' The proxies take plain SQL text, so the contact id is put in as a quoted literal with its
    ''' single quotes doubled.
    ''' </summary>
    Private Function Query(sql As String) As DataTable
        Return RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, If(contactId, "").Replace("'", "''")))
    End Function

    ''' <summary>
    ''' Merges the rows as unchanged, so a later save does not write them back. Returns False when
    ''' nothing came back.
    ''' </summary>
    Private Function Load(table As String, fetch As Func(Of DataTable)) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = fetch()
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return False
            dt.TableName = table
            dsData.Tables(table).Merge(dt)
            dsData.Tables(table).AcceptChanges()
            dt.Dispose()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

End Class
