' Holds the designer-generated half of a Windows Forms window: a disposal override, toolbar, menu
' and checkbox controls declared for event handling, and private fields for search and drag state.
' Dispose releases the designer's component container before handing cleanup to the base form. The
' fields are declared without initializers, so they start at Nothing, zero or False.
Imports System.ComponentModel
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check covers a form whose designer created no container; disposing is False
        ' when called from a finalizer, when managed objects must be left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the base form's own cleanup
        ' always happens.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these items; assigning a new object to a field moves
    ''' its handlers to that object.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents ToolStripButton7 As ToolStripButton
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents AllHotListsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents TempsUnknownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripButton8 As ToolStripButton
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents PreferredCompanyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CallOutcomesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome5ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome7ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Outcome8ToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form.
    ''' </summary>
    Dim searchType As String
    Dim Controller As SearchController
    Dim searchObject As Search
    Dim selectedType As Integer
    Dim geoTable As String
    Dim callLogsTag As Integer
    Dim hitsCount As Integer
    Dim LastOccurrence As Integer
    Dim bFoundText As Boolean
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet

    ''' <summary>
    ''' Size and Rectangle are structures, so they can never be Nothing; test them against
    ''' Size.Empty or Rectangle.Empty instead.
    ''' </summary>
    Dim dragsize As Drawing.Size 'this is empty size at first
    Dim DragRectangle As Rectangle 'this is our custom rectangle that is empty at first


End Class
