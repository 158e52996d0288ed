' Holds the designer-declared controls and the private state of a search results form, and
' releases the designer component container when the form is disposed. The controls include a data
' grid inside a split container, a panel of buttons with a numeric up-down and label, many menu
' items, and a file dialog. The private fields hold the search, data set, list model and
' newsletter and e-mail flags; they stay at their default values until other parts of the class
' assign them.
Imports System.Web
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit dispose (disposing is True) and only if
        ' the designer created it, so a finalizer pass never touches managed components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, whether or not components existed, so the form's own
        ' window resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clauses bound to them attach automatically,
    ''' and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents SetSelectedContactsWithStarRatingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveContactsWithSpecifiedStarRatingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowStatusColourMarkersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IgnoreNewsletterSettingOnEMailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IgnoreNewsletterSettingOnEMailingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetFilterForContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetFiltersForContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearFiltersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearFiltersToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents SetImportKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetImportKeyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    Private Controller As SearchController

    Public Datasource As BusinessComponent
    Private dsData As DataSet

    Private activeSearch As Search

    Private listOfColumns As Dictionary(Of String, Boolean)

    Private currentConsultant As String

    ''' <summary>
    ''' A Date field starts at Date.MinValue until assigned, so code reading it must not treat that
    ''' default as a real date.
    ''' </summary>
    Private regDate As Date

    Private Model As ListsModel

    'Newsletter check 
    Private newsletterCheck As Boolean
    ''' <summary>
    ''' Both flags are Boolean fields, so each starts False until explicitly set.
    ''' </summary>
    Private emailCheck As Boolean

    ''' <summary>
    ''' This view is Nothing until assigned, so any use before then raises NullReferenceException.
    ''' </summary>
    Private dvStatus As DataView

    'Determines whether accessed as a 'core' file or not

    Public Event AttachmentLabel As AttachmentLabelEventHandler

End Class
