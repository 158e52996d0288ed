''' <summary>
''' Collects journal entries in memory and writes them to the Journal table in one pass. Callers get
''' each entry from NewJournalEntry, set its properties, and later call Save, which sends one INSERT
''' per entry in creation order. Save leaves the list intact and only Clear empties it, so saving
''' twice inserts the same entries twice.
''' </summary>
Public Class Journaliser

#Region "Fields"

    Private journalList As List(Of Journal)
#End Region

#Region "Constructors"
    Public Sub New()
        journalList = New List(Of Journal)
    End Sub

#End Region

#Region "Methods"

    Public Function NewJournalEntry(ByVal jEvent As Integer) As Journal
        Dim entry As Journal = New Journal(jEvent)
        journalList.Add(entry)
        Return entry
    End Function

    Public Sub Clear()
        journalList.Clear()
    End Sub

    Public Function Count() As Integer
        Return journalList.Count
    End Function

    Public Sub Save()
        ' Single quotes in string values are doubled before formatting. EventDate becomes sortable
        ' text with the seconds fixed, so 09:15:42 is stored as 09:15:00.
        Const sqlInsert0 As String = "Insert Into Journal (EventId, EventDate, Event, Username, Text, EntityId, Name, Value, Type) " &
                                     "Values ('{0}','{1}',{2},N'{3}',N'{4}','{5}',N'{6}',{7}, N'{8}')"

        If journalList.Count = 0 Then
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor

            ' When an insert returns False, a message is shown and the loop moves on. An exception
            ' instead ends the loop, so the entries after it are not sent.
            For Each Journal As Journal In journalList
                If Not RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlInsert0, Journal.EventId,
                                                                                             Journal.EventDate.ToString("yyyy-MM-ddTHH:mm:00"),
                                                                                             Journal.JEvent.ToString,
                                                                                             If(Journal.Username, "").Replace("'", "''"),
                                                                                             Journal.Text.Replace("'", "''"),
                                                                                             If(Journal.EntityId, "").Replace("'", "''"),
                                                                                             If(Journal.Name, "").Replace("'", "''"),
                                                                                             Journal.Value,
                                                                                             If(Journal.Type, "").Replace("'", "''"))) Then
                    MessageBox.Show("Journal record with event " & Journal.JEvent.ToString & " not saved")
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Journaliser " & ex.ToString)
        Finally
            ' This runs on every path out of the Try, including after an exception, so the wait
            ' cursor set above is always reset.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

#End Region

End Class
