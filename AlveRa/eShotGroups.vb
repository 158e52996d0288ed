''' <summary>
''' Plain data holders with only auto-implemented properties and no logic: a wrapper carrying a list
''' of group records, the record shape itself, an input shape for a new group, and a response shape
''' for a created group.
''' </summary>
Public Class EShotGroups
    Public Property OdataContext As String
    Public Property Value As List(Of Value)
End Class

''' <summary>
''' The List(Of Value) property in EShotGroups holds instances of this class.
''' </summary>
Public Class Value
    Public Property ID As Integer
    Public Property SubaccountID As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property IsCheckedByDefault As Boolean
    Public Property IsShownInUI As Boolean
    Public Property GroupType As String
End Class

''' <summary>
''' Unlike Value and NewGroupResponse, this shape has no ID or GroupType.
''' </summary>
Public Class NewGroup
    Public Property SubaccountID As Integer
    Public Property Name As String
    Public Property Description As String
    Public Property IsCheckedByDefault As Boolean
    Public Property IsShownInUI As Boolean
End Class

Public Class NewGroupResponse
    Public Property OdataContext As String
    Public Property ID As Integer
    Public Property SubaccountID As Integer
    Public Property Name As String
    ''' <summary>
    ''' Typed Object rather than String, so callers must cast before using it as text, and it may
    ''' hold Nothing.
    ''' </summary>
    Public Property Description As Object
    Public Property IsCheckedByDefault As Boolean
    Public Property IsShownInUI As Boolean
    ''' <summary>
    ''' Both date properties are Object too, so no date type is enforced here.
    ''' </summary>
    Public Property CreatedDate As Object
    Public Property LastUpdatedDate As Object
    Public Property GroupType As String
End Class
