' Journal holds one event record, stamped when it is created with a new key from the application
' factory, the current time and the login name. Journaliser keeps the entries made through
' NewJournalEntry. Callers fill in the remaining properties on the returned object, and Save then
' inserts each entry into the Journal table. Save does not empty the list, so Clear must follow a
' save, or the next Save inserts the same rows again.
Imports System.Globalization
Imports System.Threading

Public Class Journal

    Private eventId1 As String
    Private eventDate1 As Date
    Private event1 As Integer
    Private userName1 As String
    Private text1 As String
    Private value1 As Integer
    Private type1 As String
    Private entityId1 As String
    Private name1 As String
    Private userId1 As String

    Public Sub New(jEvent As Integer)
        event1 = jEvent
        eventId1 = RSObjectModel.Application.Factory.GetStringKey
        eventDate1 = Date.Now
        userName1 = RSObjectModel.Application.LoginName
        userId1 = UserId
    End Sub

    ''' <summary>
    ''' Fixed at construction, so each entry keeps the key it was given.
    ''' </summary>
    Public ReadOnly Property EventId As String
        Get
            Return eventId1
        End Get
    End Property

    Public Property EventDate As Date
        Get
            Return eventDate1
        End Get
        Set(value As Date)
            eventDate1 = value
        End Set
    End Property

    Public Property JEvent As Integer
        Get
            Return event1
        End Get
        Set(value As Integer)
            event1 = value
        End Set
    End Property

    Public Property Username As String
        Get
            Return userName1
        End Get
        Set(value As String)
            userName1 = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return Me.text1
        End Get
        Set(value As String)
            text1 = value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return value1
        End Get
        Set(value As Integer)
            value1 = value
        End Set
    End Property

    Public Property Type As String
        Get
            Return type1
        End Get
        Set(value As String)
            type1 = value
        End Set
    End Property

    Public Property EntityId As String
        Get
            Return entityId1
        End Get
        Set(value As String)
            entityId1 = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return name1
        End Get
        Set(value As String)
            name1 = value
        End Set
    End Property

    Public Property UserId As String
        Get
            Return userId1
        End Get
        Set(value As String)
            userId1 = value
        End Set
    End Property

End Class

Public Class Journaliser

    ''' <summary>
    ''' Keeps entries in creation order until Clear, and Save writes them in that order.
    ''' </summary>
    Dim journalList As List(Of Journal)

    Public Sub New()

        journalList = New List(Of Journal)

    End Sub

    ' Log a journal event entry
    Public Function NewJournalEntry(jEvent As Integer) As Journal

        Dim jj As Journal

        jj = New Journal(jEvent)

        journalList.Add(jj)

        ' The caller gets the same instance held in the list, so properties set afterwards are
        ' what Save writes.
        Return jj

    End Function

    Public Sub Clear()

        journalList.Clear()

    End Sub

    Public Function Count() As Integer

        Count = journalList.Count

    End Function


    ' Save the journal entries
    Public Sub Save()

        Dim sql As String
        ' Placeholders {2} and {7} are unquoted because they take integers. The N prefix makes the
        ' free-text columns Unicode literals.
        sql = "Insert Into Journal (EventId, EventDate, Event, Username, Text, EntityId, Name, Value, Type) Values ('{0}','{1}',{2},N'{3}',N'{4}','{5}',N'{6}',{7}, N'{8}')"

        ' An empty list returns before the culture or the cursor is touched.
        If journalList.Count = 0 Then
            Exit Sub
        End If

        Dim current As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            ' In a custom format, ":" becomes the culture's time separator, so en-US ensures the
            ' timestamp uses colons.
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")

            Cursor.Current = Cursors.WaitCursor

            For Each jj In journalList
                ' Seconds are forced to 00, so a time of 14:37:52 is written as T14:37:00. Quotes
                ' in each string field are doubled before formatting.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sql, Replace(jj.EventId, "'", "''"), jj.EventDate.ToString("yyyy-MM-ddTHH:mm:00"), jj.JEvent.ToString, Replace(jj.Username, "'", "''"), Replace(jj.Text, "'", "''"), Replace(jj.EntityId, "'", "''"), Replace(jj.Name, "'", "''"), jj.Value, Replace(jj.Type, "'", "''")))
            Next

            Thread.CurrentThread.CurrentCulture = current

        Catch ex As Exception
            ' The error is shown, not rethrown. Rows inserted before the failing entry stay in the
            ' database, and the list is left unchanged.
            MessageBox.Show(ex.ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = current
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
