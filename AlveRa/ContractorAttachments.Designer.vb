<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContractorAttachments
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContractorAttachments))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BrowseFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowInBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSelectedAttachmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadSelectedFileToPCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.ForeColor = System.Drawing.Color.DimGray
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(284, 261)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.SmallIcon
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "OfficeWord2013Logo_32xMD.png")
        Me.ImageList1.Images.SetKeyName(1, "OfficeExcel2013Logo_32xMD.png")
        Me.ImageList1.Images.SetKeyName(2, "pdf_icon_small.gif")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BrowseFilesToolStripMenuItem, Me.ShowInBrowserToolStripMenuItem, Me.RemoveSelectedAttachmentToolStripMenuItem, Me.DownloadSelectedFileToPCToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(231, 92)
        '
        'BrowseFilesToolStripMenuItem
        '
        Me.BrowseFilesToolStripMenuItem.Image = My.Resources.Resources.browse
        Me.BrowseFilesToolStripMenuItem.Name = "BrowseFilesToolStripMenuItem"
        Me.BrowseFilesToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.BrowseFilesToolStripMenuItem.Text = "Browse Files"
        '
        'ShowInBrowserToolStripMenuItem
        '
        Me.ShowInBrowserToolStripMenuItem.Image = My.Resources.Resources.internet_16x16
        Me.ShowInBrowserToolStripMenuItem.Name = "ShowInBrowserToolStripMenuItem"
        Me.ShowInBrowserToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ShowInBrowserToolStripMenuItem.Text = "Show in Browser"
        '
        'RemoveSelectedAttachmentToolStripMenuItem
        '
        Me.RemoveSelectedAttachmentToolStripMenuItem.Image = My.Resources.Resources.Delete
        Me.RemoveSelectedAttachmentToolStripMenuItem.Name = "RemoveSelectedAttachmentToolStripMenuItem"
        Me.RemoveSelectedAttachmentToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.RemoveSelectedAttachmentToolStripMenuItem.Text = "Remove Selected Attachment"
        '
        'DownloadSelectedFileToPCToolStripMenuItem
        '
        Me.DownloadSelectedFileToPCToolStripMenuItem.Image = My.Resources.Resources.FillDownHS
        Me.DownloadSelectedFileToPCToolStripMenuItem.Name = "DownloadSelectedFileToPCToolStripMenuItem"
        Me.DownloadSelectedFileToPCToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.DownloadSelectedFileToPCToolStripMenuItem.Text = "Download Selected File to PC"
        '
        'ContractorAttachments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.ListView1)
        Me.Name = "ContractorAttachments"
        Me.Text = "ContractorAttachments"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BrowseFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowInBrowserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSelectedAttachmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSelectedFileToPCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
