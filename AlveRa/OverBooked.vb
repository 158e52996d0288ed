''' <summary>
''' Holds a text box, a label, an index and a slot number, all given to the constructor, and exposes
''' them through read-only properties. The TextBox and Label properties declare no type, so callers
''' receive Object and must cast.
''' </summary>
Public Class OverBooked
    Inherits System.ComponentModel.Component

    Private txtbx As Object
    Private lbl As Object
    Private indexDV As Integer
    Private SlotNo As Integer

    Sub New(ByRef tx As TextBox, ByRef lb As Label, ByVal ix As Integer, ByVal islot As Integer)
        txtbx = tx
        lbl = lb
        indexDV = ix
        SlotNo = islot
    End Sub

    Public ReadOnly Property TextBox()
        Get
            Return txtbx
        End Get
    End Property

    Public ReadOnly Property Label()
        Get
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Index() As Integer
        Get
            Return indexDV
        End Get
    End Property

    Public ReadOnly Property Slot() As Integer
        Get
            Return SlotNo
        End Get
    End Property

End Class
