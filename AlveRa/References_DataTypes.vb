' Plain data holders serialized as one JSON object: RefFullData pairs the year rows with the dated
' items, each holding a range and notes.
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Public Class RefFullData
    Public Property Years As List(Of RefData)
    Public Property Items As List(Of RefItems)
End Class
Public Class RefItems
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Notes As String
    Sub New(st As Date, en As Date, cm As String)
        StartDate = st
        EndDate = en
        Notes = cm
    End Sub
End Class
