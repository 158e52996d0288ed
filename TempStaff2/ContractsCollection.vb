''' <summary>
''' Wraps CollectionBase to hold Contract objects, which can be looked up by position or by
''' ContractId. Add, IndexOf, Insert, Remove and Contains pass straight to the inner list. The four
''' change hooks are overridden with empty bodies. Because of this the base class's null check in
''' OnValidate no longer runs, and Nothing entries can be stored.
''' </summary>
Public Class ContractsCollection
    Inherits System.Collections.CollectionBase

    Default Public Property Item(ByVal index As Integer) As Contract
        Get
            ' An index outside 0 to Count - 1 throws from the underlying list; the cast assumes
            ' every stored item is a Contract.
            Return CType(List.Item(index), Contract)
        End Get
        Set(ByVal Value As Contract)
            List.Item(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Scans in insertion order and returns the first contract whose id matches, so when ids are
    ''' duplicated the earliest wins. It returns Nothing for a Nothing id or when no contract
    ''' matches.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ContractId As String) As Contract
        Get
            If ContractId Is Nothing Then Return Nothing
            For Each o As Contract In List
                ' The Nothing check is needed because the emptied OnValidate lets Nothing entries
                ' into the list.
                If Not o Is Nothing AndAlso o.ContractId = ContractId Then Return o
            Next
            Return Nothing
        End Get
    End Property

    Public Function Add(ByVal value As Contract) As Integer
        Return (List.Add(value))
    End Function

    Public Function IndexOf(ByVal value As Contract) As Integer
        Return (List.IndexOf(value))
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Contract)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As Contract)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As Contract) As Boolean
        Return (List.Contains(value))
    End Function

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
    End Sub

    ''' <summary>
    ''' With this hook empty, CollectionBase no longer rejects Nothing values on add, insert or set.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
    End Sub

End Class
