' Holds the form's control references: WinForms menu items, a timer, a panel with a text box and
' buttons, plus a DevExpress accordion with its elements and simple buttons. Each is a Friend
' WithEvents field, so any method in this partial class with a Handles clause on it is attached
' when the field is assigned. Each field is Nothing until assigned, so touching one earlier throws
' a NullReferenceException.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigning a WithEvents field again detaches handlers from the old object and attaches them
    ''' to the new one. Renaming a field breaks every Handles clause that names it at compile time.
    ''' </summary>
    Friend WithEvents DirectDatabaseQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearMyHotListsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyCompaniesHotlistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyClientsHotListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyCandidatesHotListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A WinForms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ExtractEMailAddressesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecoverDeletedItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwitterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterTelExtensionDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowEmailerFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailAddressValidationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailerLiteNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailerExtraLitenewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declaration order here does not set display order. The accordion shows elements in the order
    ''' they are added to its collections, whatever their numeric suffixes.
    ''' </summary>
    Friend WithEvents AccordionControl1 As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents AccordionControlElement2 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement3 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement4 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement5 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement6 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement7 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement8 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement1 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement9 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement10 As DevExpress.XtraBars.Navigation.AccordionControlElement
    ''' <summary>
    ''' These DevExpress buttons are separate fields from Button1 to Button3, so each needs its own
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
End Class
