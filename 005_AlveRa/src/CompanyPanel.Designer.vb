Partial Class CompanyPanel
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As Label
    Protected WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel
    Protected WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel14 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel27 As LinkLabel
    Friend WithEvents LinkLabel17 As LinkLabel
    Friend WithEvents LinkLabel18 As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents LinkLabel16 As LinkLabel
    Friend WithEvents LinkLabel19 As LinkLabel
    Friend WithEvents Button2 As Button
    Friend WithEvents LinkLabel20 As LinkLabel
    Friend WithEvents LinkLabel12 As LinkLabel
End Class
