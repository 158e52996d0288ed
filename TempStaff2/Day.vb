''' <summary>
''' Day is a plain record of one operative's availability entry on a date, linked to a contract,
''' with a type code, a descriptor and an optional work record. DaysCollection holds these Day
''' records in a CollectionBase. It looks them up only by calendar date and does no checking of its
''' own.
''' </summary>
Public Class Day

    Public AvailabilityId As String
    Public OperativeId As String
    Public ContractId As String
    Public DayDate As Date
    Public Type As Integer
    Public Descriptor As String
    Public WorkRecord As String = Nothing
End Class
Public Class DaysCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Compares only the date part, so time of day is ignored. A Day stored at 09:00 matches a
    ''' lookup at 17:30 on the same date, and the first matching entry in list order is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal dt As Date) As Day
        Get
            For Each o As Day In List
                If o.DayDate.Date = dt.Date Then Return o
            Next
            ' Nothing means no entry exists for that date.
            Return Nothing
        End Get
    End Property

    Public Function Add(ByVal value As Day) As Integer
        Return (List.Add(value))
    End Function

    Public Function IndexOf(ByVal value As Day) As Integer
        Return (List.IndexOf(value))
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Day)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As Day)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As Day) As Boolean
        Return (List.Contains(value))
    End Function

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    End Sub

    Protected Overrides Sub OnValidate(ByVal value As Object)
    End Sub

End Class
