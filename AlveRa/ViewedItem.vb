''' <summary>
''' Holds one viewed item as a numeric type, a reference string and a name, all set together by the
''' constructor, which takes the type as text and stores it as an integer. Each property reads or
''' writes its field directly with no checks, so any later value replaces the constructor's.
''' </summary>
Public Class ViewedItem
    Private iType As Int32
    Private id As String
    Private itemName As String

    Public Sub New (ByVal TypeofItem As String, ByVal NameofItem As String, ByVal ItemId As String)
        ' CInt throws on non-numeric text and rounds fractions to even, so "2.5" becomes 2 and
        ' "3.5" becomes 4.
        iType = CInt(TypeofItem)
        itemName = NameofItem
        id = ItemId
    End Sub

    Public Property ItemType As Integer
        Get
            Return iType
        End Get
        Set(value As Integer)
            iType = value
        End Set
    End Property

    Public Property ItemRef As String
        Get
            Return id
        End Get
        Set(value As String)
            id = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return itemName
        End Get
        Set(value As String)
            itemName = value
        End Set
    End Property
End Class
