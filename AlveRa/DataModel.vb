' Loads and saves data for one contact, partly through a DataSet taken from the active document's
' data object and partly through direct SQL queries and inserts. The constructor stores the
' contact key and fetches that DataSet. The Get subs query a table filtered by a key and merge the
' rows into the DataSet table of the same name, while the functions return values or objects
' directly. Errors are shown in a message box and swallowed, so callers get Nothing, False, an
' empty string or a partial list instead of an exception.
Imports System.ComponentModel.DataAnnotations
Imports System.IO

Public Class DataModel
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' Shared DataSet that the Get subs merge into and SaveRefs edits. Each named table must
    ''' already exist in it; otherwise the lookup returns Nothing and the merge fails inside the
    ''' method's handler.
    ''' </summary>
    Private dsData As DataSet
    Private Contact As Contact
    ''' <summary>
    ''' Set once by the constructor and used by most queries. Changing ContactId1 later does not
    ''' redirect them.
    ''' </summary>
    Private contactId As String
    Public Property ContactId1 As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property AssignmentClientCompany As String

    ''' <summary>
    ''' Requires an active document, because the DataSet is read from it here, once.
    ''' </summary>
    Sub New(Id As String)
        contactId = Id
        ContactId1 = Id

        'Assign a handle to the component
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject

        dsData = Datasource.GetDataSet()
    End Sub


    ''' <summary>
    ''' Merges the contact's log rows, keyed by ItemId, into the DataSet. A repeated call merges the
    ''' same rows again, and the table's primary key decides whether they replace or duplicate
    ''' existing rows.
    ''' </summary>
    Sub GetLogData()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim qText As String
            qText = $"Select * from LogItems Where ItemId='{SqlText(contactId)}'"
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(qText)
            dt.TableName = "LogItems"
            dsData.Tables("LogItems").Merge(dt)

            dt.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Filters on the given Id against ObjectId rather than on the stored contact.
    ''' </summary>
    Sub GetSkillInstances(Id As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim qText As String
            qText = $"Select * from SkillInstances Where ObjectId='{SqlText(Id)}'"
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(qText)
            dt.TableName = "SkillInstances"
            dsData.Tables("SkillInstances").Merge(dt)

            dt.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first matching contract row into StartDate, EndDate and AssignmentClientCompany
    ''' and returns True. It returns False when no row matches, and also after an error, because the
    ''' function then ends without a Return.
    ''' </summary>
    Function GetAssignmentData(Id As String) As Boolean
        Dim dt As DataTable = Nothing
        Try
            Dim qText As String = $"Select CompanyName, StartDate,EndDate from Contracts2 Where ContractId='{SqlText(Id)}'"
            dt = RRdata.DataServer.SQLQuery(qText)
            If dt.Rows.Count = 0 Then Return False

            Dim dr As DataRow = dt.Rows(0)
            ' A null date here cannot convert to Date, so the error path runs, possibly after some
            ' properties were already set.
            StartDate = dr("StartDate")
            EndDate = dr("EndDate")
            AssignmentClientCompany = dr("CompanyName").ToString
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If dt IsNot Nothing Then dt.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds one Certification per joined Certifications/Certificates row for the stored contact.
    ''' If an error occurs partway, the certificates built so far are still returned.
    ''' </summary>
    Function GetClearances() As List(Of Certification)
        Dim certs As New List(Of Certification)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim qText As String
            qText = $"SELECT Certificates.CertificateId, Certificates.Certificate, Certificates.Description, Certificates.IssuerReference, Certificates.Issuer, 
                            Certifications.*                            
                            FROM Certifications INNER JOIN
                            Certificates ON Certifications.CertificateId = Certificates.CertificateId
                            Where Certifications.ContactId='{SqlText(contactId)}'"
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(qText)
            If dt.Rows.Count = 0 Then
                dt.Dispose()
                Return certs
            End If

            For Each dr As DataRow In dt.Rows
                Dim cert As New Certification
                ' ToString turns a database null into an empty string, so text fields are never
                ' Nothing here.
                cert.CertificateId = dr("CertificateId").ToString
                cert.Certificate = dr("Certificate").ToString
                cert.Description = dr("Description").ToString
                cert.CertificationId = dr("CertificationId").ToString
                cert.CertificateReference = dr("CertificateReference").ToString
                cert.ContactId = contactId
                cert.Issuer = dr("Issuer").ToString
                cert.IssuerReference = dr("IssuerReference").ToString
                cert.Notes = dr("Notes").ToString
                ' Null dates are skipped, leaving the Certification's own default for that field.
                If Not dr.IsNull("AppliedForDate") Then cert.AppliedForDate = dr("AppliedForDate")
                If Not dr.IsNull("ValidFromDate") Then cert.ValidFromDate = dr("ValidFromDate")
                If Not dr.IsNull("IssueDate") Then cert.IssueDate = dr("IssueDate")
                If Not dr.IsNull("ExpiryDate") Then cert.ExpiryDate = dr("ExpiryDate")
                If Not dr.IsNull("CheckedDate") Then cert.CheckedDate = dr("CheckedDate")
                If Not dr.IsNull("LastUpdate") Then cert.Lastupdate = dr("Lastupdate")
                If Not dr.IsNull("ReminderDate") Then cert.ReminderDate = dr("ReminderDate")
                certs.Add(cert)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return certs

    End Function

    ''' <summary>
    ''' Builds a Certification with a fresh key and empty notes. It is not written to the database
    ''' here.
    ''' </summary>
    Function GetNewClearance() As Certification
        Dim nc As New Certification
        nc.CertificationId = RSObjectModel.Application.Factory.GetStringKey
        nc.Notes = String.Empty
        Return nc
    End Function

    ''' <summary>
    ''' Attachment rows link to the contact through the Id column.
    ''' </summary>
    Sub GetAttachments()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim qText As String
            qText = $"Select * from Attachments Where Id='{SqlText(contactId)}'"
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(qText)
            dt.TableName = "Attachments"
            dsData.Tables("Attachments").Merge(dt)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' References are stored as JSON text in the Notes row keyed "Ref2-" plus the contact id, for
    ''' example "Ref2-C17" for contact "C17". Returns Nothing when no row exists or on error.
    ''' </summary>
    Function GetRefs() As RefFullData
        Dim at As New List(Of RefData)
        Dim dt As DataTable = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim qText As String
            qText = $"Select * from Notes Where NotesId ='Ref2-{SqlText(contactId)}'"
            dt = RRdata.DataServer.SQLQuery(qText)
            If dt.Rows.Count = 0 Then Return Nothing
            dt.TableName = "Notes"
            ' DataSet.Merge matches tables by name, so naming the table "Notes" places the row in
            ' the existing Notes table, where SaveRefs can later find it.
            dsData.Merge(dt)

            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of RefFullData)(dt.Rows(0)("Text").ToString)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If dt IsNot Nothing Then dt.Dispose()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Edits only the in-memory Notes table and runs no SQL.
    ''' </summary>
    Sub SaveRefs(json As String)
        Try

            ' Find needs a primary key on the Notes table. If GetRefs did not load the row first,
            ' a new row is added even if one exists in the database.
            Dim dr As DataRow = dsData.Tables("Notes").Rows.Find("Ref2-" & contactId)
            If dr Is Nothing Then
                dr = dsData.Tables("Notes").NewRow
                ' The first column is taken to be the key column.
                dr(0) = "Ref2-" & contactId
                dsData.Tables("Notes").Rows.Add(dr)
            End If
            dr("Text") = json
            dr.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the contact's Comments text, or an empty string when there is no row, the value is
    ''' null, or an error occurs.
    ''' </summary>
    Function GetNotes() As String
        Dim dt As DataTable = Nothing
        Try

            Dim qText As String
            qText = $"Select Comments from Contacts where ContactId='{SqlText(contactId)}'"
            dt = RRdata.DataServer.SQLQuery(qText)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)(0).ToString
            End If
            Return String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try
        Return String.Empty
    End Function

    Sub GetInterviews()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim qText As String
            ' Newest interviews come first, by RegDate.
            qText = $"Select * from Interviews Where CandidateId ='{SqlText(contactId)}' Order by RegDate DESC"
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(qText)
            dt.TableName = "Interviews"
            dsData.Tables("Interviews").Merge(dt)

            dt.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Uploads a file into a per-contact folder and then records it in Attachments. The contactId
    ''' parameter is used, not the stored contact.
    ''' </summary>
    Sub SaveAttachment(contactId As String, fileName As String,
                       attachmentType As Integer)
        Dim ddItems(3) As String
        ' Slashes in the key become dashes so it forms a single folder name, for example "A/B"
        ' gives "Vacancies\Files\A-B\".
        ddItems(1) = "Vacancies\Files\" & contactId.Replace("\", "-").Replace("/", "-") & "\"
        ddItems(2) = Path.GetFileName(fileName)
        Try
            Dim fileLocation As String = ddItems(1)
            Dim completeFileName As String = fileLocation & ddItems(2)

            Cursor.Current = Cursors.WaitCursor
            If RRdata.FileServer.SaveToFileServer(fileName, fileLocation & Path.GetFileName(fileName)) Then
                ' Existing type 45 rows are removed after a successful upload, so a contact keeps
                ' at most one of them.
                If attachmentType = 45 Then
                    Dim query As String = $"Delete From Attachments where AttachmentType=45 and Id='{SqlText(contactId)}'"
                    RRdata.DataSave.SQLNonQuery(query)
                End If
                ' Slot 0 is the full path, slot 1 the folder and slot 2 the file name, matching
                ' the Ref, Folder and Filename columns that AddAttachment inserts.
                ddItems(0) = completeFileName
                AddAttachment(contactId, ddItems, attachmentType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one Attachments row with Type 0 and returns its new key, or Nothing on error. The
    ''' in-memory Attachments table is not updated, so GetAttachments must run again to show the
    ''' row.
    ''' </summary>
    Function AddAttachment(ContactId As String, ddItems As String(),
                           attachmentType As Integer) As String
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim attachmentId As String = RSObjectModel.Application.Factory.GetStringKey
            Dim query As String = $"Insert Into Attachments(AttachmentId, Id, Type, AttachmentType, Ref, Folder, Filename) 
                                            Values('{SqlText(attachmentId)}','{SqlText(ContactId)}',0,{attachmentType},'{SqlText(ddItems(0))}','{SqlText(ddItems(1))}','{SqlText(ddItems(2))}')"
            RRdata.DataSave.SQLNonQuery(query)
            Return attachmentId
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value fits inside a quoted SQL literal, for example O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

End Class
