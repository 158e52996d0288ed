''' <summary>
''' Wraps CollectionBase to hold Operative objects, found either by position or by OperativeId. The
''' add, search, insert and remove methods all pass straight to the inner list, and the four
''' overridden change hooks have empty bodies, so the base class adds no validation.
''' </summary>
Public Class OperativesCollection
    Inherits System.Collections.CollectionBase

    Default Public Property Item(ByVal index As Integer) As Operative
        Get
            ' The cast assumes every stored item is an Operative, and an index out of range throws
            ' from the underlying list.
            Return CType(List.Item(index), Operative)
        End Get
        Set(ByVal Value As Operative)
            List.Item(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Walks the list in order and returns the first operative whose id equals the given one. When
    ''' ids repeat, the earliest added wins. It returns Nothing for a Nothing id or when nothing
    ''' matches.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal OperativeId As String) As Operative
        Get
            If OperativeId Is Nothing Then Return Nothing
            For Each o As Operative In List
                If o.OperativeId = OperativeId Then Return o
            Next
            Return Nothing
        End Get
    End Property

    Public Function Add(ByVal value As Operative) As Integer
        Return (List.Add(value))
    End Function

    Public Function IndexOf(ByVal value As Operative) As Integer
        Return (List.IndexOf(value))
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Operative)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As Operative)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As Operative) As Boolean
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
