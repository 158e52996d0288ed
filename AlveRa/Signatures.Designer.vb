<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Signatures
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Signatures))
        Dim dictionaryFileInfo1 As SpiceLogic.HtmlEditorControl.Domain.DesignTime.DictionaryFileInfo = New SpiceLogic.HtmlEditorControl.Domain.DesignTime.DictionaryFileInfo()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.WinFormHtmlEditor1 = New SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.WinFormHtmlEditor1.Toolbar1.SuspendLayout()
        Me.WinFormHtmlEditor1.Toolbar2.SuspendLayout()
        Me.WinFormHtmlEditor1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(537, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Signature to edit"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(97, 99)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 3
        Me.Button5.Text = "Save"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(185, 99)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Delete"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(7, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "New"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(6, 19)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(521, 69)
        Me.ListBox1.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(12, 390)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "OK"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(109, 390)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Cancel"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.WinFormHtmlEditor1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 148)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(775, 233)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Edit Signature"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(555, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(232, 129)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Choose Default Signature"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(23, 19)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(187, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'WinFormHtmlEditor1
        '
        Me.WinFormHtmlEditor1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.WinFormHtmlEditor1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.WinFormHtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnAlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignCenter.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignCenter.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignCenter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignCenter.Name = "_factoryBtnAlignCenter"
        Me.WinFormHtmlEditor1.BtnAlignCenter.Size = New System.Drawing.Size(26, 26)
        Me.WinFormHtmlEditor1.BtnAlignCenter.Text = "Align Centre"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnAlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignLeft.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignLeft.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignLeft.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignLeft.Name = "_factoryBtnAlignLeft"
        Me.WinFormHtmlEditor1.BtnAlignLeft.Size = New System.Drawing.Size(26, 26)
        Me.WinFormHtmlEditor1.BtnAlignLeft.Text = "Align Left"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnAlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignRight.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignRight.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignRight.Name = "_factoryBtnAlignRight"
        Me.WinFormHtmlEditor1.BtnAlignRight.Size = New System.Drawing.Size(26, 26)
        Me.WinFormHtmlEditor1.BtnAlignRight.Text = "Align Right"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnBodyStyle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnBodyStyle.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnBodyStyle.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnBodyStyle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnBodyStyle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnBodyStyle.Name = "_factoryBtnBodyStyle"
        Me.WinFormHtmlEditor1.BtnBodyStyle.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnBodyStyle.Text = "Document Style "
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnBold.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnBold.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnBold.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnBold.Name = "_factoryBtnBold"
        Me.WinFormHtmlEditor1.BtnBold.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnBold.Text = "Bold"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnCopy.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnCopy.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnCopy.Name = "_factoryBtnCopy"
        Me.WinFormHtmlEditor1.BtnCopy.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnCopy.Text = "Copy"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnCut.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnCut.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnCut.Name = "_factoryBtnCut"
        Me.WinFormHtmlEditor1.BtnCut.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnCut.Text = "Cut"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFontColor.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFontColor.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFontColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFontColor.Name = "_factoryBtnFontColor"
        Me.WinFormHtmlEditor1.BtnFontColor.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnFontColor.Text = "Apply Font Color"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnFormatRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatRedo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatRedo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatRedo.Name = "_factoryBtnRedo"
        Me.WinFormHtmlEditor1.BtnFormatRedo.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnFormatRedo.Text = "Redo"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnFormatReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatReset.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatReset.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatReset.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnFormatReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatReset.Name = "_factoryBtnFormatReset"
        Me.WinFormHtmlEditor1.BtnFormatReset.Size = New System.Drawing.Size(34, 26)
        Me.WinFormHtmlEditor1.BtnFormatReset.Text = "Remove Format"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnFormatUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatUndo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatUndo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatUndo.Name = "_factoryBtnUndo"
        Me.WinFormHtmlEditor1.BtnFormatUndo.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnFormatUndo.Text = "Undo"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnHighlightColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHighlightColor.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHighlightColor.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHighlightColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHighlightColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHighlightColor.Name = "_factoryBtnHighlightColor"
        Me.WinFormHtmlEditor1.BtnHighlightColor.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnHighlightColor.Text = "Apply Highlight Color"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnHorizontalRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHorizontalRule.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHorizontalRule.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHorizontalRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Name = "_factoryBtnHorizontalRule"
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Text = "Insert Horizontal Rule"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnHyperlink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHyperlink.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHyperlink.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHyperlink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHyperlink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHyperlink.Name = "_factoryBtnHyperlink"
        Me.WinFormHtmlEditor1.BtnHyperlink.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnHyperlink.Text = "Hyperlink"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnImage.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnImage.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnImage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnImage.Name = "_factoryBtnImage"
        Me.WinFormHtmlEditor1.BtnImage.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnImage.Text = "Image"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnIndent.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnIndent.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnIndent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnIndent.Name = "_factoryBtnIndent"
        Me.WinFormHtmlEditor1.BtnIndent.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnIndent.Text = "Indent"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnInsertYouTubeVideo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Name = "_factoryBtnInsertYouTubeVideo"
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Text = "Insert YouTube Video"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnItalic.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnItalic.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnItalic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnItalic.Name = "_factoryBtnItalic"
        Me.WinFormHtmlEditor1.BtnItalic.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnItalic.Text = "Italic"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnNew.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnNew.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnNew.Name = "_factoryBtnNew"
        Me.WinFormHtmlEditor1.BtnNew.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnNew.Text = "New"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOpen.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOpen.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOpen.Name = "_factoryBtnOpen"
        Me.WinFormHtmlEditor1.BtnOpen.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnOpen.Text = "Open"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnOrderedList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOrderedList.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOrderedList.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOrderedList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOrderedList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOrderedList.Name = "_factoryBtnOrderedList"
        Me.WinFormHtmlEditor1.BtnOrderedList.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnOrderedList.Text = "Numbered List"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnOutdent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOutdent.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOutdent.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOutdent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOutdent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOutdent.Name = "_factoryBtnOutdent"
        Me.WinFormHtmlEditor1.BtnOutdent.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnOutdent.Text = "Outdent"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPaste.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPaste.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPaste.Name = "_factoryBtnPaste"
        Me.WinFormHtmlEditor1.BtnPaste.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnPaste.Text = "Paste"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPasteFromMSWord.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Name = "_factoryBtnPasteFromMSWord"
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Text = "Paste the Content that you Copied from MS Word"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPrint.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPrint.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPrint.Name = "_factoryBtnPrint"
        Me.WinFormHtmlEditor1.BtnPrint.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnPrint.Text = "Print"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSave.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSave.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSave.Name = "_factoryBtnSave"
        Me.WinFormHtmlEditor1.BtnSave.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnSave.Text = "Save"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSearch.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSearch.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSearch.Name = "_factoryBtnSearch"
        Me.WinFormHtmlEditor1.BtnSearch.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnSearch.Text = "Search"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSpellCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSpellCheck.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSpellCheck.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSpellCheck.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSpellCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSpellCheck.Name = "_factoryBtnSpellCheck"
        Me.WinFormHtmlEditor1.BtnSpellCheck.Size = New System.Drawing.Size(26, 26)
        Me.WinFormHtmlEditor1.BtnSpellCheck.Text = "Check Spelling"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnStrikeThrough.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnStrikeThrough.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnStrikeThrough.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnStrikeThrough.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Name = "_factoryBtnStrikeThrough"
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Text = "Strike Thru"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSubscript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSubscript.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSubscript.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSubscript.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSubscript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSubscript.Name = "_factoryBtnSubscript"
        Me.WinFormHtmlEditor1.BtnSubscript.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnSubscript.Text = "Subscript"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSuperScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSuperScript.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSuperScript.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSuperScript.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSuperScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSuperScript.Name = "_factoryBtnSuperScript"
        Me.WinFormHtmlEditor1.BtnSuperScript.Size = New System.Drawing.Size(27, 26)
        Me.WinFormHtmlEditor1.BtnSuperScript.Text = "Superscript"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnSymbol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSymbol.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSymbol.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSymbol.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSymbol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSymbol.Name = "_factoryBtnSymbol"
        Me.WinFormHtmlEditor1.BtnSymbol.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnSymbol.Text = "Insert Symbols"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnTable.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnTable.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnTable.Name = "_factoryBtnTable"
        Me.WinFormHtmlEditor1.BtnTable.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnTable.Text = "Table"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnUnderline.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnUnderline.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnUnderline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnUnderline.Name = "_factoryBtnUnderline"
        Me.WinFormHtmlEditor1.BtnUnderline.Size = New System.Drawing.Size(23, 26)
        Me.WinFormHtmlEditor1.BtnUnderline.Text = "Underline"
        '
        '
        '
        Me.WinFormHtmlEditor1.BtnUnOrderedList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnUnOrderedList.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnUnOrderedList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnUnOrderedList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Name = "_factoryBtnUnOrderedList"
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Size = New System.Drawing.Size(24, 26)
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Text = "Bullet List"
        '
        '
        '
        Me.WinFormHtmlEditor1.CmbFontName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.WinFormHtmlEditor1.CmbFontName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.WinFormHtmlEditor1.CmbFontName.MaxDropDownItems = 17
        Me.WinFormHtmlEditor1.CmbFontName.Name = "_factoryCmbFontName"
        Me.WinFormHtmlEditor1.CmbFontName.Size = New System.Drawing.Size(125, 29)
        Me.WinFormHtmlEditor1.CmbFontName.Text = "Times New Roman"
        '
        '
        '
        Me.WinFormHtmlEditor1.CmbFontSize.Name = "_factoryCmbFontSize"
        Me.WinFormHtmlEditor1.CmbFontSize.Size = New System.Drawing.Size(75, 29)
        Me.WinFormHtmlEditor1.CmbFontSize.Text = "12pt"
        '
        '
        '
        Me.WinFormHtmlEditor1.CmbTitleInsert.Name = "_factoryCmbTitleInsert"
        Me.WinFormHtmlEditor1.CmbTitleInsert.Size = New System.Drawing.Size(100, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.EditorContextMenuStrip = Nothing
        Me.WinFormHtmlEditor1.HeaderStyleContentElementID = "page_style"
        Me.WinFormHtmlEditor1.HorizontalScroll = Nothing
        Me.WinFormHtmlEditor1.Location = New System.Drawing.Point(7, 20)
        Me.WinFormHtmlEditor1.Name = "WinFormHtmlEditor1"
        Me.WinFormHtmlEditor1.Options.ConvertFileUrlsToLocalPaths = True
        Me.WinFormHtmlEditor1.Options.CustomDOCTYPE = Nothing
        Me.WinFormHtmlEditor1.Options.FooterTagNavigatorFont = Nothing
        Me.WinFormHtmlEditor1.Options.FooterTagNavigatorTextColor = System.Drawing.Color.Teal
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.ConnectionMode = SpiceLogic.HtmlEditorControl.Domain.BOs.UserOptions.FTPSettings.ConnectionModes.Active
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Host = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Password = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Port = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.RemoteFolderPath = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Timeout = 4000
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.UrlOfTheRemoteFolderPath = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.UserName = Nothing
        Me.WinFormHtmlEditor1.Size = New System.Drawing.Size(762, 195)
        Me.WinFormHtmlEditor1.SpellCheckOptions.CurlyUnderlineImageFilePath = Nothing
        dictionaryFileInfo1.AffixFilePath = Nothing
        dictionaryFileInfo1.DictionaryFilePath = Nothing
        dictionaryFileInfo1.EnableUserDictionary = True
        dictionaryFileInfo1.UserDictionaryFilePath = Nothing
        Me.WinFormHtmlEditor1.SpellCheckOptions.DictionaryFile = dictionaryFileInfo1
        Me.WinFormHtmlEditor1.SpellCheckOptions.WaitAlertMessage = "Searching next misspelled word..... (please wait)"
        Me.WinFormHtmlEditor1.TabIndex = 0
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator1.Name = "_toolStripSeparator1"
        Me.WinFormHtmlEditor1.TlstrpSeparator1.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator2.Name = "_toolStripSeparator2"
        Me.WinFormHtmlEditor1.TlstrpSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator3.Name = "_toolStripSeparator3"
        Me.WinFormHtmlEditor1.TlstrpSeparator3.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator4.Name = "_toolStripSeparator4"
        Me.WinFormHtmlEditor1.TlstrpSeparator4.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator5.Name = "_toolStripSeparator5"
        Me.WinFormHtmlEditor1.TlstrpSeparator5.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator6.Name = "_toolStripSeparator6"
        Me.WinFormHtmlEditor1.TlstrpSeparator6.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator7.Name = "_toolStripSeparator7"
        Me.WinFormHtmlEditor1.TlstrpSeparator7.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator8.Name = "_toolStripSeparator8"
        Me.WinFormHtmlEditor1.TlstrpSeparator8.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.TlstrpSeparator9.Name = "_toolStripSeparator9"
        Me.WinFormHtmlEditor1.TlstrpSeparator9.Size = New System.Drawing.Size(6, 29)
        '
        '
        '
        Me.WinFormHtmlEditor1.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WinFormHtmlEditor1.BtnNew, Me.WinFormHtmlEditor1.BtnOpen, Me.WinFormHtmlEditor1.BtnSave, Me.WinFormHtmlEditor1.TlstrpSeparator1, Me.WinFormHtmlEditor1.CmbFontName, Me.WinFormHtmlEditor1.CmbFontSize, Me.WinFormHtmlEditor1.TlstrpSeparator2, Me.WinFormHtmlEditor1.BtnCut, Me.WinFormHtmlEditor1.BtnCopy, Me.WinFormHtmlEditor1.BtnPaste, Me.WinFormHtmlEditor1.BtnPasteFromMSWord, Me.WinFormHtmlEditor1.TlstrpSeparator3, Me.WinFormHtmlEditor1.BtnBold, Me.WinFormHtmlEditor1.BtnItalic, Me.WinFormHtmlEditor1.BtnUnderline, Me.WinFormHtmlEditor1.TlstrpSeparator4, Me.WinFormHtmlEditor1.BtnFormatReset, Me.WinFormHtmlEditor1.BtnFormatUndo, Me.WinFormHtmlEditor1.BtnFormatRedo, Me.WinFormHtmlEditor1.BtnPrint, Me.WinFormHtmlEditor1.BtnSpellCheck, Me.WinFormHtmlEditor1.BtnSearch})
        Me.WinFormHtmlEditor1.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.WinFormHtmlEditor1.Toolbar1.Name = "WinFormHtmlEditor_Toolbar1"
        Me.WinFormHtmlEditor1.Toolbar1.Size = New System.Drawing.Size(762, 29)
        Me.WinFormHtmlEditor1.Toolbar1.TabIndex = 0
        '
        '
        '
        Me.WinFormHtmlEditor1.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WinFormHtmlEditor1.CmbTitleInsert, Me.WinFormHtmlEditor1.BtnHighlightColor, Me.WinFormHtmlEditor1.BtnFontColor, Me.WinFormHtmlEditor1.TlstrpSeparator5, Me.WinFormHtmlEditor1.BtnHyperlink, Me.WinFormHtmlEditor1.BtnImage, Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo, Me.WinFormHtmlEditor1.BtnTable, Me.WinFormHtmlEditor1.BtnSymbol, Me.WinFormHtmlEditor1.BtnHorizontalRule, Me.WinFormHtmlEditor1.TlstrpSeparator6, Me.WinFormHtmlEditor1.BtnOrderedList, Me.WinFormHtmlEditor1.BtnUnOrderedList, Me.WinFormHtmlEditor1.TlstrpSeparator7, Me.WinFormHtmlEditor1.BtnAlignLeft, Me.WinFormHtmlEditor1.BtnAlignCenter, Me.WinFormHtmlEditor1.BtnAlignRight, Me.WinFormHtmlEditor1.TlstrpSeparator8, Me.WinFormHtmlEditor1.BtnOutdent, Me.WinFormHtmlEditor1.BtnIndent, Me.WinFormHtmlEditor1.TlstrpSeparator9, Me.WinFormHtmlEditor1.BtnStrikeThrough, Me.WinFormHtmlEditor1.BtnSuperScript, Me.WinFormHtmlEditor1.BtnSubscript, Me.WinFormHtmlEditor1.BtnBodyStyle})
        Me.WinFormHtmlEditor1.Toolbar2.Location = New System.Drawing.Point(0, 29)
        Me.WinFormHtmlEditor1.Toolbar2.Name = "WinFormHtmlEditor_Toolbar2"
        Me.WinFormHtmlEditor1.Toolbar2.Size = New System.Drawing.Size(762, 29)
        Me.WinFormHtmlEditor1.Toolbar2.TabIndex = 0
        '
        '
        '
        Me.WinFormHtmlEditor1.ToolbarContextMenuStrip = Nothing
        '
        '
        '
        Me.WinFormHtmlEditor1.ToolbarFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WinFormHtmlEditor1.ToolbarFooter.Location = New System.Drawing.Point(0, 170)
        Me.WinFormHtmlEditor1.ToolbarFooter.Name = "WinFormHtmlEditor_ToolbarFooter"
        Me.WinFormHtmlEditor1.ToolbarFooter.Size = New System.Drawing.Size(762, 25)
        Me.WinFormHtmlEditor1.ToolbarFooter.TabIndex = 7
        Me.WinFormHtmlEditor1.VerticalScroll = Nothing
        Me.WinFormHtmlEditor1.z__ignore = False
        '
        'Signatures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(795, 422)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Signatures"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Signatures"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.WinFormHtmlEditor1.Toolbar1.ResumeLayout(False)
        Me.WinFormHtmlEditor1.Toolbar1.PerformLayout()
        Me.WinFormHtmlEditor1.Toolbar2.ResumeLayout(False)
        Me.WinFormHtmlEditor1.Toolbar2.PerformLayout()
        Me.WinFormHtmlEditor1.ResumeLayout(False)
        Me.WinFormHtmlEditor1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents WinFormHtmlEditor1 As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor
End Class
