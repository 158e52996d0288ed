' Partial Windows Forms class whose constructor binds the form to the active document's business
' component. It reads that component's DataSet, binds three binding sources to the Contacts,
' Candidates and, when present, SgmtInstances tables, then starts an edit session and registers
' the form for close. It also subscribes handlers to the data source's events and to the
' application's style event, and leaves the form disabled. Dispose releases the designer's
' component container before calling the base class.
Imports Automation
Imports Microsoft.Office.Interop.Outlook
Imports RSDatasave2
Imports office
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports RSObjectModel
Imports RSFunctions2
Imports Contact2020

Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form

    Public hasRestricted As Boolean = False
    ''' <summary>
    ''' Field initializers such as this one run when the form is constructed, before
    ''' InitializeComponent in the constructor body, so the diary data is read once at creation.
    ''' </summary>
    Public Diary As DiaryBEDO = RRdata.DiaryData
    Dim isPartForm As Boolean = False
    Public windowsUsername As String = Environment.UserName
    Public hasCurrentSalary As Boolean = False
    Dim descriptor As Integer = -1
    Dim use8X8Phones As Boolean = False
    Dim phones8X8Exe As String = ""
    Dim spsClickToDial As Boolean = False

#Region "Declarations"
    Private Datasource As BusinessComponent
    Private objParent As Object
    Private ds As DataSet

#End Region

#Region "Variables"


    ''' <summary>
    ''' Captured at construction from whatever document is active then; the constructor reads
    ''' ActiveDocument again separately for its data object.
    ''' </summary>
    Dim doc As Document = RSObjectModel.Application.ActiveDocument
    Dim bAlreadySetup As Boolean = False

    'Deklaration Outlook----------
    Public useOutlookDirect As Boolean = True

#End Region

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Protected WithEvents TextBox9 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox3 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents TextBox5 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox6 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Private WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Protected WithEvents TextBox7 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox8 As System.Windows.Forms.TextBox
    Protected WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenu5 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Private WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu6 As ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip5 As ToolTip
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Private WithEvents CheckBox3 As CheckBox
    Protected WithEvents TextBox15 As TextBox
    Friend WithEvents ToolTip6 As ToolTip
    Friend WithEvents ToolTip7 As ToolTip
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As Label

    Public Sub New()
        InitializeComponent()
        ' CType throws if the active document's DataObject is not a BusinessComponent, so the form
        ' cannot be built without one; the DataSet obtained below feeds every binding source.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        objParent = Datasource.ParentObject
        ds = Datasource.GetDataSet()
        BindingSource1.DataSource = ds
        BindingSource1.DataMember = "Contacts"
        BindingSource3.DataSource = ds
        BindingSource3.DataMember = "Candidates"
        ' The third table is optional: when it is absent, BindingSource2 is left unbound and
        ' Button1 and LinkLabel14 are disabled and hidden, so the user cannot reach controls that
        ' would need it.
        If ds.Tables.Contains("SgmtInstances") Then
            BindingSource2.DataSource = ds
            BindingSource2.DataMember = "SgmtInstances"
        Else
            Button1.Enabled = False
            LinkLabel14.Visible = False
        End If
        ' Both calls pass the form itself, after the bindings are in place.
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        ' Two different data source events, opening a contact and clicking one, share the same
        ' handler.
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        AddHandler Datasource.OnContactClicked, AddressOf OnOpenContact
        AddHandler Datasource.OnClearContact, AddressOf OnClear
        ' This handler is attached to an application-wide event rather than to this document's
        ' data source.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        AddHandler Datasource.OnSectorChanged, AddressOf ShowTreePanel
        AddHandler Datasource.OnReadOnly, AddressOf OnReadOnly
        AddHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
        AddHandler Datasource.OnShowItem, AddressOf ShowItem
        ' The form starts disabled and accepts no input until Enabled is set back to true.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Disposes the designer's component container only on an explicit dispose and only when it was
    ''' created, then lets the base form release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
