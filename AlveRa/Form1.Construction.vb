' Declares a Windows Forms form's WithEvents menu, context menu, tooltip, tab group and file
' dialog fields, along with its form-level state and the constructor and Dispose override that
' bracket its lifetime. Construction runs the base Form constructor, then the field initializers,
' then InitializeComponent, and only then enables visual styles. Dispose releases the components
' container before handing off to the base Form. Because the fields are declared WithEvents,
' Handles clauses elsewhere in the class can attach to them.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuToLeftEdgeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuToRightEdgeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabbedGroups1 As Crownwood.DotNetMagic.Controls.TabbedGroups
    ''' <summary>
    ''' Container for components owned by the form; it stays Nothing unless something assigns it,
    ''' which is why Dispose checks it before disposing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem60 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem61 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem62 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu4 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem78 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenu5 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem90 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem91 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem92 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem93 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem94 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem95 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem96 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem88 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem89 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem75 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu7 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Per-instance state whose New initializers run after MyBase.New and before
    ''' InitializeComponent, so these objects exist before any control is created.
    ''' </summary>
    Dim RSConfig As New ClientConfig()
    Dim bCVsInput As Boolean = False
    Dim contactsList As ContactsView = New ContactsView()
    Dim basicContactsList As BasicContact = New BasicContact()
    Dim leadsAction As LeadsActions = New LeadsActions()
    ''' <summary>
    ''' Starts False for every new form instance.
    ''' </summary>
    Dim bConnected As Boolean = False
    Dim altBranding As Boolean = False

    Public Sub New()
        ' The base Form must be constructed before fields are initialised and controls are
        ' created, so this call stays first.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Allows the form to use visual styles from the application's manifest file
        Application.EnableVisualStyles()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call; during finalization, managed
        ' objects such as components are left alone.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base Form still releases its own window and resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
