<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMTPForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMTPForm))
        Dim DictionaryFileInfo1 As SpiceLogic.HtmlEditorControl.Domain.DesignTime.DictionaryFileInfo = New SpiceLogic.HtmlEditorControl.Domain.DesignTime.DictionaryFileInfo()
        Me.WinFormHtmlEditor1 = New SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor()
        Me.WinFormHtmlEditor1.Toolbar1.SuspendLayout()
        Me.WinFormHtmlEditor1.Toolbar2.SuspendLayout()
        Me.WinFormHtmlEditor1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WinFormHtmlEditor1
        '
        Me.WinFormHtmlEditor1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.WinFormHtmlEditor1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.WinFormHtmlEditor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.WinFormHtmlEditor1.BtnAlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignCenter.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignCenter.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignCenter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignCenter.Name = "_factoryBtnAlignCenter"
        Me.WinFormHtmlEditor1.BtnAlignCenter.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnAlignCenter.Text = "Align Centre"
        Me.WinFormHtmlEditor1.BtnAlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignLeft.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignLeft.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignLeft.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignLeft.Name = "_factoryBtnAlignLeft"
        Me.WinFormHtmlEditor1.BtnAlignLeft.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnAlignLeft.Text = "Align Left"
        Me.WinFormHtmlEditor1.BtnAlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnAlignRight.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnAlignRight.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnAlignRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnAlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnAlignRight.Name = "_factoryBtnAlignRight"
        Me.WinFormHtmlEditor1.BtnAlignRight.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnAlignRight.Text = "Align Right"
        Me.WinFormHtmlEditor1.BtnBodyStyle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnBodyStyle.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnBodyStyle.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnBodyStyle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnBodyStyle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnBodyStyle.Name = "_factoryBtnBodyStyle"
        Me.WinFormHtmlEditor1.BtnBodyStyle.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnBodyStyle.Text = "Document Style "
        Me.WinFormHtmlEditor1.BtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnBold.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnBold.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnBold.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnBold.Name = "_factoryBtnBold"
        Me.WinFormHtmlEditor1.BtnBold.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnBold.Text = "Bold"
        Me.WinFormHtmlEditor1.BtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnCopy.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnCopy.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnCopy.Name = "_factoryBtnCopy"
        Me.WinFormHtmlEditor1.BtnCopy.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnCopy.Text = "Copy"
        Me.WinFormHtmlEditor1.BtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnCut.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnCut.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnCut.Name = "_factoryBtnCut"
        Me.WinFormHtmlEditor1.BtnCut.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnCut.Text = "Cut"
        Me.WinFormHtmlEditor1.BtnFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFontColor.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFontColor.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFontColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFontColor.Name = "_factoryBtnFontColor"
        Me.WinFormHtmlEditor1.BtnFontColor.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnFontColor.Text = "Apply Font Color"
        Me.WinFormHtmlEditor1.BtnFormatRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatRedo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatRedo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatRedo.Name = "_factoryBtnRedo"
        Me.WinFormHtmlEditor1.BtnFormatRedo.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnFormatRedo.Text = "Redo"
        Me.WinFormHtmlEditor1.BtnFormatReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatReset.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatReset.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatReset.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnFormatReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatReset.Name = "_factoryBtnFormatReset"
        Me.WinFormHtmlEditor1.BtnFormatReset.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnFormatReset.Text = "Remove Format"
        Me.WinFormHtmlEditor1.BtnFormatUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnFormatUndo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnFormatUndo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnFormatUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnFormatUndo.Name = "_factoryBtnUndo"
        Me.WinFormHtmlEditor1.BtnFormatUndo.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnFormatUndo.Text = "Undo"
        Me.WinFormHtmlEditor1.BtnHighlightColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHighlightColor.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHighlightColor.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHighlightColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHighlightColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHighlightColor.Name = "_factoryBtnHighlightColor"
        Me.WinFormHtmlEditor1.BtnHighlightColor.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnHighlightColor.Text = "Apply Highlight Color"
        Me.WinFormHtmlEditor1.BtnHorizontalRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHorizontalRule.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHorizontalRule.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHorizontalRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Name = "_factoryBtnHorizontalRule"
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnHorizontalRule.Text = "Insert Horizontal Rule"
        Me.WinFormHtmlEditor1.BtnHyperlink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnHyperlink.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnHyperlink.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnHyperlink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnHyperlink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnHyperlink.Name = "_factoryBtnHyperlink"
        Me.WinFormHtmlEditor1.BtnHyperlink.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnHyperlink.Text = "Hyperlink"
        Me.WinFormHtmlEditor1.BtnImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnImage.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnImage.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnImage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnImage.Name = "_factoryBtnImage"
        Me.WinFormHtmlEditor1.BtnImage.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnImage.Text = "Image"
        Me.WinFormHtmlEditor1.BtnIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnIndent.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnIndent.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnIndent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnIndent.Name = "_factoryBtnIndent"
        Me.WinFormHtmlEditor1.BtnIndent.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnIndent.Text = "Indent"
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnInsertYouTubeVideo.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Name = "_factoryBtnInsertYouTubeVideo"
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo.Text = "Insert YouTube Video"
        Me.WinFormHtmlEditor1.BtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnItalic.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnItalic.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnItalic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnItalic.Name = "_factoryBtnItalic"
        Me.WinFormHtmlEditor1.BtnItalic.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnItalic.Text = "Italic"
        Me.WinFormHtmlEditor1.BtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnNew.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnNew.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnNew.Name = "_factoryBtnNew"
        Me.WinFormHtmlEditor1.BtnNew.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnNew.Text = "New"
        Me.WinFormHtmlEditor1.BtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOpen.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOpen.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOpen.Name = "_factoryBtnOpen"
        Me.WinFormHtmlEditor1.BtnOpen.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnOpen.Text = "Open"
        Me.WinFormHtmlEditor1.BtnOrderedList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOrderedList.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOrderedList.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOrderedList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOrderedList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOrderedList.Name = "_factoryBtnOrderedList"
        Me.WinFormHtmlEditor1.BtnOrderedList.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnOrderedList.Text = "Numbered List"
        Me.WinFormHtmlEditor1.BtnOutdent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnOutdent.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnOutdent.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnOutdent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnOutdent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnOutdent.Name = "_factoryBtnOutdent"
        Me.WinFormHtmlEditor1.BtnOutdent.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnOutdent.Text = "Outdent"
        Me.WinFormHtmlEditor1.BtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPaste.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPaste.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPaste.Name = "_factoryBtnPaste"
        Me.WinFormHtmlEditor1.BtnPaste.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnPaste.Text = "Paste"
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPasteFromMSWord.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Name = "_factoryBtnPasteFromMSWord"
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnPasteFromMSWord.Text = "Paste the Content that you Copied from MS Word"
        Me.WinFormHtmlEditor1.BtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnPrint.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnPrint.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnPrint.Name = "_factoryBtnPrint"
        Me.WinFormHtmlEditor1.BtnPrint.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnPrint.Text = "Print"
        Me.WinFormHtmlEditor1.BtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSave.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSave.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSave.Name = "_factoryBtnSave"
        Me.WinFormHtmlEditor1.BtnSave.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSave.Text = "Save"
        Me.WinFormHtmlEditor1.BtnSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSearch.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSearch.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSearch.Name = "_factoryBtnSearch"
        Me.WinFormHtmlEditor1.BtnSearch.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSearch.Text = "Search"
        Me.WinFormHtmlEditor1.BtnSpellCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSpellCheck.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSpellCheck.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSpellCheck.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSpellCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSpellCheck.Name = "_factoryBtnSpellCheck"
        Me.WinFormHtmlEditor1.BtnSpellCheck.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSpellCheck.Text = "Check Spelling"
        Me.WinFormHtmlEditor1.BtnStrikeThrough.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnStrikeThrough.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnStrikeThrough.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnStrikeThrough.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Name = "_factoryBtnStrikeThrough"
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnStrikeThrough.Text = "Strike Thru"
        Me.WinFormHtmlEditor1.BtnSubscript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSubscript.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSubscript.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSubscript.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSubscript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSubscript.Name = "_factoryBtnSubscript"
        Me.WinFormHtmlEditor1.BtnSubscript.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSubscript.Text = "Subscript"
        Me.WinFormHtmlEditor1.BtnSuperScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSuperScript.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSuperScript.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSuperScript.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSuperScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSuperScript.Name = "_factoryBtnSuperScript"
        Me.WinFormHtmlEditor1.BtnSuperScript.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSuperScript.Text = "Superscript"
        Me.WinFormHtmlEditor1.BtnSymbol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnSymbol.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnSymbol.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnSymbol.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnSymbol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnSymbol.Name = "_factoryBtnSymbol"
        Me.WinFormHtmlEditor1.BtnSymbol.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnSymbol.Text = "Insert Symbols"
        Me.WinFormHtmlEditor1.BtnTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnTable.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnTable.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnTable.Name = "_factoryBtnTable"
        Me.WinFormHtmlEditor1.BtnTable.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnTable.Text = "Table"
        Me.WinFormHtmlEditor1.BtnUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnUnderline.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnUnderline.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnUnderline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnUnderline.Name = "_factoryBtnUnderline"
        Me.WinFormHtmlEditor1.BtnUnderline.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnUnderline.Text = "Underline"
        Me.WinFormHtmlEditor1.BtnUnOrderedList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Image = CType(resources.GetObject("WinFormHtmlEditor1.BtnUnOrderedList.Image"), System.Drawing.Image)
        Me.WinFormHtmlEditor1.BtnUnOrderedList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WinFormHtmlEditor1.BtnUnOrderedList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Name = "_factoryBtnUnOrderedList"
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Size = New System.Drawing.Size(34, 28)
        Me.WinFormHtmlEditor1.BtnUnOrderedList.Text = "Bullet List"
        Me.WinFormHtmlEditor1.CmbFontName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.WinFormHtmlEditor1.CmbFontName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.WinFormHtmlEditor1.CmbFontName.MaxDropDownItems = 17
        Me.WinFormHtmlEditor1.CmbFontName.Name = "_factoryCmbFontName"
        Me.WinFormHtmlEditor1.CmbFontName.Size = New System.Drawing.Size(125, 33)
        Me.WinFormHtmlEditor1.CmbFontName.Text = "Times New Roman"
        Me.WinFormHtmlEditor1.CmbFontSize.Name = "_factoryCmbFontSize"
        Me.WinFormHtmlEditor1.CmbFontSize.Size = New System.Drawing.Size(75, 33)
        Me.WinFormHtmlEditor1.CmbFontSize.Text = "12pt"
        Me.WinFormHtmlEditor1.CmbTitleInsert.Name = "_factoryCmbTitleInsert"
        Me.WinFormHtmlEditor1.CmbTitleInsert.Size = New System.Drawing.Size(100, 33)
        Me.WinFormHtmlEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WinFormHtmlEditor1.EditorContextMenuStrip = Nothing
        Me.WinFormHtmlEditor1.HeaderStyleContentElementID = "page_style"
        Me.WinFormHtmlEditor1.HorizontalScroll = Nothing
        Me.WinFormHtmlEditor1.Location = New System.Drawing.Point(0, 0)
        Me.WinFormHtmlEditor1.Margin = New System.Windows.Forms.Padding(9, 12, 9, 12)
        Me.WinFormHtmlEditor1.Name = "WinFormHtmlEditor1"
        Me.WinFormHtmlEditor1.Options.ConvertAbsoluteUrlsToRelativeUrls = False
        Me.WinFormHtmlEditor1.Options.CustomDOCTYPE = Nothing
        Me.WinFormHtmlEditor1.Options.FooterTagNavigatorFont = Nothing
        Me.WinFormHtmlEditor1.Options.FooterTagNavigatorTextColor = System.Drawing.Color.Teal
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.ConnectionMode = CType(0, SpiceLogic.HtmlEditorControl.Domain.BOs.UserOptions.FTPSettings.ConnectionModes)
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Host = ""
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Password = ""
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Port = Nothing
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.RemoteFolderPath = ""
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.Timeout = 4000
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.UrlOfTheRemoteFolderPath = ""
        Me.WinFormHtmlEditor1.Options.FTPSettingsForRemoteResources.UserName = ""
        Me.WinFormHtmlEditor1.Size = New System.Drawing.Size(1200, 692)
        Me.WinFormHtmlEditor1.SpellCheckOptions.CurlyUnderlineImageFilePath = Nothing
        DictionaryFileInfo1.AffixFilePath = Nothing
        DictionaryFileInfo1.DictionaryFilePath = Nothing
        DictionaryFileInfo1.EnableUserDictionary = True
        DictionaryFileInfo1.UserDictionaryFilePath = Nothing
        Me.WinFormHtmlEditor1.SpellCheckOptions.DictionaryFile = DictionaryFileInfo1
        Me.WinFormHtmlEditor1.SpellCheckOptions.NHunspellDllFolderPath = Nothing
        Me.WinFormHtmlEditor1.SpellCheckOptions.WaitAlertMessage = "Searching next misspelled word..... (please wait)"
        Me.WinFormHtmlEditor1.TabIndex = 1
        Me.WinFormHtmlEditor1.TlstrpSeparator1.Name = "_toolStripSeparator1"
        Me.WinFormHtmlEditor1.TlstrpSeparator1.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator2.Name = "_toolStripSeparator2"
        Me.WinFormHtmlEditor1.TlstrpSeparator2.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator3.Name = "_toolStripSeparator3"
        Me.WinFormHtmlEditor1.TlstrpSeparator3.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator4.Name = "_toolStripSeparator4"
        Me.WinFormHtmlEditor1.TlstrpSeparator4.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator5.Name = "_toolStripSeparator5"
        Me.WinFormHtmlEditor1.TlstrpSeparator5.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator6.Name = "_toolStripSeparator6"
        Me.WinFormHtmlEditor1.TlstrpSeparator6.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator7.Name = "_toolStripSeparator7"
        Me.WinFormHtmlEditor1.TlstrpSeparator7.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator8.Name = "_toolStripSeparator8"
        Me.WinFormHtmlEditor1.TlstrpSeparator8.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.TlstrpSeparator9.Name = "_toolStripSeparator9"
        Me.WinFormHtmlEditor1.TlstrpSeparator9.Size = New System.Drawing.Size(6, 33)
        Me.WinFormHtmlEditor1.Toolbar1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.WinFormHtmlEditor1.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WinFormHtmlEditor1.BtnNew, Me.WinFormHtmlEditor1.BtnOpen, Me.WinFormHtmlEditor1.BtnSave, Me.WinFormHtmlEditor1.TlstrpSeparator1, Me.WinFormHtmlEditor1.CmbFontName, Me.WinFormHtmlEditor1.CmbFontSize, Me.WinFormHtmlEditor1.TlstrpSeparator2, Me.WinFormHtmlEditor1.BtnCut, Me.WinFormHtmlEditor1.BtnCopy, Me.WinFormHtmlEditor1.BtnPaste, Me.WinFormHtmlEditor1.BtnPasteFromMSWord, Me.WinFormHtmlEditor1.TlstrpSeparator3, Me.WinFormHtmlEditor1.BtnBold, Me.WinFormHtmlEditor1.BtnItalic, Me.WinFormHtmlEditor1.BtnUnderline, Me.WinFormHtmlEditor1.TlstrpSeparator4, Me.WinFormHtmlEditor1.BtnFormatReset, Me.WinFormHtmlEditor1.BtnFormatUndo, Me.WinFormHtmlEditor1.BtnFormatRedo, Me.WinFormHtmlEditor1.BtnPrint, Me.WinFormHtmlEditor1.BtnSpellCheck, Me.WinFormHtmlEditor1.BtnSearch})
        Me.WinFormHtmlEditor1.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.WinFormHtmlEditor1.Toolbar1.Name = "WinFormHtmlEditor_Toolbar1"
        Me.WinFormHtmlEditor1.Toolbar1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.WinFormHtmlEditor1.Toolbar1.Size = New System.Drawing.Size(1200, 33)
        Me.WinFormHtmlEditor1.Toolbar1.TabIndex = 0
        Me.WinFormHtmlEditor1.Toolbar2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.WinFormHtmlEditor1.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WinFormHtmlEditor1.CmbTitleInsert, Me.WinFormHtmlEditor1.BtnHighlightColor, Me.WinFormHtmlEditor1.BtnFontColor, Me.WinFormHtmlEditor1.TlstrpSeparator5, Me.WinFormHtmlEditor1.BtnHyperlink, Me.WinFormHtmlEditor1.BtnImage, Me.WinFormHtmlEditor1.BtnInsertYouTubeVideo, Me.WinFormHtmlEditor1.BtnTable, Me.WinFormHtmlEditor1.BtnSymbol, Me.WinFormHtmlEditor1.BtnHorizontalRule, Me.WinFormHtmlEditor1.TlstrpSeparator6, Me.WinFormHtmlEditor1.BtnOrderedList, Me.WinFormHtmlEditor1.BtnUnOrderedList, Me.WinFormHtmlEditor1.TlstrpSeparator7, Me.WinFormHtmlEditor1.BtnAlignLeft, Me.WinFormHtmlEditor1.BtnAlignCenter, Me.WinFormHtmlEditor1.BtnAlignRight, Me.WinFormHtmlEditor1.TlstrpSeparator8, Me.WinFormHtmlEditor1.BtnOutdent, Me.WinFormHtmlEditor1.BtnIndent, Me.WinFormHtmlEditor1.TlstrpSeparator9, Me.WinFormHtmlEditor1.BtnStrikeThrough, Me.WinFormHtmlEditor1.BtnSuperScript, Me.WinFormHtmlEditor1.BtnSubscript, Me.WinFormHtmlEditor1.BtnBodyStyle})
        Me.WinFormHtmlEditor1.Toolbar2.Location = New System.Drawing.Point(0, 33)
        Me.WinFormHtmlEditor1.Toolbar2.Name = "WinFormHtmlEditor_Toolbar2"
        Me.WinFormHtmlEditor1.Toolbar2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.WinFormHtmlEditor1.Toolbar2.Size = New System.Drawing.Size(1200, 33)
        Me.WinFormHtmlEditor1.Toolbar2.TabIndex = 0
        Me.WinFormHtmlEditor1.ToolbarContextMenuStrip = Nothing
        Me.WinFormHtmlEditor1.ToolbarFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WinFormHtmlEditor1.ToolbarFooter.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.WinFormHtmlEditor1.ToolbarFooter.Location = New System.Drawing.Point(0, 659)
        Me.WinFormHtmlEditor1.ToolbarFooter.Name = "WinFormHtmlEditor_ToolbarFooter"
        Me.WinFormHtmlEditor1.ToolbarFooter.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.WinFormHtmlEditor1.ToolbarFooter.Size = New System.Drawing.Size(1200, 33)
        Me.WinFormHtmlEditor1.ToolbarFooter.TabIndex = 7
        Me.WinFormHtmlEditor1.VerticalScroll = Nothing
        Me.WinFormHtmlEditor1.z__ignore = False
        '
        'SMTPForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 692)
        Me.Controls.Add(Me.WinFormHtmlEditor1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "SMTPForm"
        Me.Text = "SMTPForm"
        Me.WinFormHtmlEditor1.Toolbar1.ResumeLayout(False)
        Me.WinFormHtmlEditor1.Toolbar1.PerformLayout()
        Me.WinFormHtmlEditor1.Toolbar2.ResumeLayout(False)
        Me.WinFormHtmlEditor1.Toolbar2.PerformLayout()
        Me.WinFormHtmlEditor1.ResumeLayout(False)
        Me.WinFormHtmlEditor1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WinFormHtmlEditor1 As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor
End Class
