' Declares the shared state and control fields of a Windows Forms window, Form1, whose class is
' split into partial declarations. One engine reference, typed as Object, is shared by every Form1
' instance. Each instance carries its own status strip, tool strip, menu strip, menu items and
' toolbar buttons. The controls are declared WithEvents so that methods of this class can attach
' to their events with Handles clauses.
Imports System
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports Microsoft.VisualBasic
Imports System.Net.Http
Imports Newtonsoft
Imports System.Security.Principal
Imports System.DirectoryServices.AccountManagement
Imports CV_Parser

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so one reference serves every Form1 instance and lives beyond any single window. It
    ''' starts as Nothing, so any use must allow for it being unassigned. Typed as Object, its
    ''' members can only be reached through a cast or late binding, so a wrong member name shows up
    ''' at run time rather than at compile time.
    ''' </summary>
    Public Shared CVEngine As Object = Nothing
    ''' <summary>
    ''' Each WithEvents field holds Nothing until a control is assigned, and Handles clauses take
    ''' effect only then. Assigning a different control to the field unhooks those handlers from the
    ''' old control and hooks them to the new one.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' The menu items below are separate fields. Declaring them does not place them inside this
    ''' menu strip or inside each other, so their nesting depends on how they are added to item
    ''' collections.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientVacancyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandidateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogInAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataServiceStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePAswwordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterAuthorisationCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportRSFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportExcelXMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Button numbering has gaps (no 2, 3 or 10), so the numbers do not index anything, and each
    ''' button must be referred to by its own field.
    ''' </summary>
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddRemoveUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TansferUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextMessagingSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardSMSTextsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveAssignedCVsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisualStylesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2003ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IDE2005ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromOutlookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VacanciesToWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartSMSServiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton

End Class
