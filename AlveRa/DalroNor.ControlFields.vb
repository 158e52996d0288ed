' Declares three WithEvents control fields of a partial Windows Forms form, so methods with
' Handles clauses can receive their events.
#Region "Imports"
Imports System.Net.Mail
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
#End Region
Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form
#Region "Declarations"
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel40 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel21 As System.Windows.Forms.LinkLabel
#End Region

End Class
