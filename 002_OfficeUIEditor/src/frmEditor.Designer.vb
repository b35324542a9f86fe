<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditor
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsiImportCustomUI = New System.Windows.Forms.ToolStripButton()
        Me.tsiExportCustomUI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiGenerateCallBacks = New System.Windows.Forms.ToolStripButton()
        Me.tsiValidateCustomUI = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpEditor = New System.Windows.Forms.TabPage()
        Me.Scintilla1 = New ScintillaNet.Scintilla()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiUncomment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiShowSnippets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiValidateXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpImages = New System.Windows.Forms.TabPage()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiViewTile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiViewIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiViewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiAddImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiAddImagesFromDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiAddImagesFromFileSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiDeleteImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiExportImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiEditImageID = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgLargeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSmallImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsiAddImage = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsiAddImageFromDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiAddImageFromFileSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiDeleteImage = New System.Windows.Forms.ToolStripButton()
        Me.tsiExportImage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiViewImageAs = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsiViewTiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiViewIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiViewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiViewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpCallbacks = New System.Windows.Forms.TabPage()
        Me.Scintilla2 = New ScintillaNet.Scintilla()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tsiSaveCallBacksAs = New System.Windows.Forms.ToolStripButton()
        Me.imgTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCustomUI = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpEditor.SuspendLayout()
        CType(Me.Scintilla1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.tpImages.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.tpCallbacks.SuspendLayout()
        CType(Me.Scintilla2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiImportCustomUI, Me.tsiExportCustomUI, Me.ToolStripSeparator1, Me.tsiGenerateCallBacks, Me.tsiValidateCustomUI})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsiImportCustomUI
        '
        Me.tsiImportCustomUI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiImportCustomUI.Image = My.Resources.Resources.document_import
        resources.ApplyResources(Me.tsiImportCustomUI, "tsiImportCustomUI")
        Me.tsiImportCustomUI.Name = "tsiImportCustomUI"
        '
        'tsiExportCustomUI
        '
        Me.tsiExportCustomUI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiExportCustomUI.Image = My.Resources.Resources.document_export
        resources.ApplyResources(Me.tsiExportCustomUI, "tsiExportCustomUI")
        Me.tsiExportCustomUI.Name = "tsiExportCustomUI"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsiGenerateCallBacks
        '
        Me.tsiGenerateCallBacks.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiGenerateCallBacks.Image = My.Resources.Resources.text_horizontalrule
        resources.ApplyResources(Me.tsiGenerateCallBacks, "tsiGenerateCallBacks")
        Me.tsiGenerateCallBacks.Name = "tsiGenerateCallBacks"
        '
        'tsiValidateCustomUI
        '
        Me.tsiValidateCustomUI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiValidateCustomUI.Image = My.Resources.Resources.validate
        resources.ApplyResources(Me.tsiValidateCustomUI, "tsiValidateCustomUI")
        Me.tsiValidateCustomUI.Name = "tsiValidateCustomUI"
        '
        'TabControl1
        '
        Me.TabControl1.AllowDrop = True
        Me.TabControl1.Controls.Add(Me.tpEditor)
        Me.TabControl1.Controls.Add(Me.tpImages)
        Me.TabControl1.Controls.Add(Me.tpCallbacks)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.ImageList = Me.imgTabs
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'tpEditor
        '
        Me.tpEditor.Controls.Add(Me.Scintilla1)
        Me.tpEditor.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.tpEditor, "tpEditor")
        Me.tpEditor.Name = "tpEditor"
        Me.tpEditor.UseVisualStyleBackColor = True
        '
        'Scintilla1
        '
        Me.Scintilla1.AllowDrop = True
        Me.Scintilla1.AutoComplete.IsCaseSensitive = False
        Me.Scintilla1.AutoComplete.ListString = ""
        Me.Scintilla1.AutoComplete.TriggerChars = CType(resources.GetObject("Scintilla1.AutoComplete.TriggerChars"), System.Collections.Generic.List(Of String))
        Me.Scintilla1.Caret.CurrentLineBackgroundColor = System.Drawing.Color.LightBlue
        Me.Scintilla1.ConfigurationManager.Language = "xml"
        Me.Scintilla1.ContextMenuStrip = Me.ContextMenuStrip2
        resources.ApplyResources(Me.Scintilla1, "Scintilla1")
        Me.Scintilla1.Folding.Flags = ScintillaNet.FoldFlag.LineAfterContracted
        Me.Scintilla1.Folding.UseCompactFolding = True
        Me.Scintilla1.Indentation.ShowGuides = True
        Me.Scintilla1.Indentation.SmartIndentType = ScintillaNet.SmartIndent.CPP
        Me.Scintilla1.Indentation.TabWidth = 5
        Me.Scintilla1.IsBraceMatching = True
        Me.Scintilla1.Lexing.Lexer = ScintillaNet.Lexer.Xml
        Me.Scintilla1.Lexing.LexerName = "xml"
        Me.Scintilla1.Lexing.LineCommentPrefix = ""
        Me.Scintilla1.Lexing.StreamCommentPrefix = ""
        Me.Scintilla1.Lexing.StreamCommentSufix = ""
        Me.Scintilla1.LineWrap.LayoutCache = ScintillaNet.LineCache.None
        Me.Scintilla1.LineWrap.Mode = ScintillaNet.WrapMode.Word
        Me.Scintilla1.LongLines.EdgeColor = System.Drawing.Color.Gray
        Me.Scintilla1.Name = "Scintilla1"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiUndo, Me.cmiRedo, Me.ToolStripMenuItem3, Me.cmiCut, Me.cmiCopy, Me.cmiPaste, Me.ToolStripMenuItem4, Me.cmiSelectAll, Me.ToolStripMenuItem5, Me.cmiComment, Me.cmiUncomment, Me.ToolStripMenuItem6, Me.cmiShowSnippets, Me.ToolStripMenuItem7, Me.cmiValidateXML})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        '
        'cmiUndo
        '
        Me.cmiUndo.Image = My.Resources.Resources.arrow_undo
        Me.cmiUndo.Name = "cmiUndo"
        resources.ApplyResources(Me.cmiUndo, "cmiUndo")
        '
        'cmiRedo
        '
        Me.cmiRedo.Image = My.Resources.Resources.arrow_redo
        Me.cmiRedo.Name = "cmiRedo"
        resources.ApplyResources(Me.cmiRedo, "cmiRedo")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'cmiCut
        '
        Me.cmiCut.Image = My.Resources.Resources.cut
        Me.cmiCut.Name = "cmiCut"
        resources.ApplyResources(Me.cmiCut, "cmiCut")
        '
        'cmiCopy
        '
        Me.cmiCopy.Image = My.Resources.Resources.page_copy
        Me.cmiCopy.Name = "cmiCopy"
        resources.ApplyResources(Me.cmiCopy, "cmiCopy")
        '
        'cmiPaste
        '
        Me.cmiPaste.Image = My.Resources.Resources.paste_plain
        Me.cmiPaste.Name = "cmiPaste"
        resources.ApplyResources(Me.cmiPaste, "cmiPaste")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'cmiSelectAll
        '
        Me.cmiSelectAll.Name = "cmiSelectAll"
        resources.ApplyResources(Me.cmiSelectAll, "cmiSelectAll")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'cmiComment
        '
        Me.cmiComment.Image = My.Resources.Resources.commentout
        resources.ApplyResources(Me.cmiComment, "cmiComment")
        Me.cmiComment.Name = "cmiComment"
        '
        'cmiUncomment
        '
        Me.cmiUncomment.Image = My.Resources.Resources.uncomment1
        resources.ApplyResources(Me.cmiUncomment, "cmiUncomment")
        Me.cmiUncomment.Name = "cmiUncomment"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'cmiShowSnippets
        '
        Me.cmiShowSnippets.Name = "cmiShowSnippets"
        resources.ApplyResources(Me.cmiShowSnippets, "cmiShowSnippets")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'cmiValidateXML
        '
        Me.cmiValidateXML.Image = My.Resources.Resources.validate
        Me.cmiValidateXML.Name = "cmiValidateXML"
        resources.ApplyResources(Me.cmiValidateXML, "cmiValidateXML")
        '
        'tpImages
        '
        Me.tpImages.Controls.Add(Me.ListView1)
        Me.tpImages.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.tpImages, "tpImages")
        Me.tpImages.Name = "tpImages"
        Me.tpImages.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.LabelEdit = True
        Me.ListView1.LargeImageList = Me.imgLargeImages
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.imgSmallImages
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.ToolStripMenuItem1, Me.cmiAddImage, Me.cmiDeleteImage, Me.cmiExportImage, Me.ToolStripMenuItem2, Me.cmiEditImageID})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiViewTile, Me.cmiViewIcons, Me.cmiViewList, Me.cmiViewDetails})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        resources.ApplyResources(Me.ViewToolStripMenuItem, "ViewToolStripMenuItem")
        '
        'cmiViewTile
        '
        Me.cmiViewTile.Name = "cmiViewTile"
        resources.ApplyResources(Me.cmiViewTile, "cmiViewTile")
        '
        'cmiViewIcons
        '
        Me.cmiViewIcons.Name = "cmiViewIcons"
        resources.ApplyResources(Me.cmiViewIcons, "cmiViewIcons")
        '
        'cmiViewList
        '
        Me.cmiViewList.Name = "cmiViewList"
        resources.ApplyResources(Me.cmiViewList, "cmiViewList")
        '
        'cmiViewDetails
        '
        Me.cmiViewDetails.Name = "cmiViewDetails"
        resources.ApplyResources(Me.cmiViewDetails, "cmiViewDetails")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'cmiAddImage
        '
        Me.cmiAddImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiAddImagesFromDocument, Me.cmiAddImagesFromFileSystem})
        Me.cmiAddImage.Name = "cmiAddImage"
        resources.ApplyResources(Me.cmiAddImage, "cmiAddImage")
        '
        'cmiAddImagesFromDocument
        '
        Me.cmiAddImagesFromDocument.Name = "cmiAddImagesFromDocument"
        resources.ApplyResources(Me.cmiAddImagesFromDocument, "cmiAddImagesFromDocument")
        '
        'cmiAddImagesFromFileSystem
        '
        Me.cmiAddImagesFromFileSystem.Name = "cmiAddImagesFromFileSystem"
        resources.ApplyResources(Me.cmiAddImagesFromFileSystem, "cmiAddImagesFromFileSystem")
        '
        'cmiDeleteImage
        '
        Me.cmiDeleteImage.Name = "cmiDeleteImage"
        resources.ApplyResources(Me.cmiDeleteImage, "cmiDeleteImage")
        '
        'cmiExportImage
        '
        Me.cmiExportImage.Name = "cmiExportImage"
        resources.ApplyResources(Me.cmiExportImage, "cmiExportImage")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'cmiEditImageID
        '
        Me.cmiEditImageID.Name = "cmiEditImageID"
        resources.ApplyResources(Me.cmiEditImageID, "cmiEditImageID")
        '
        'imgLargeImages
        '
        Me.imgLargeImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.imgLargeImages, "imgLargeImages")
        Me.imgLargeImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgSmallImages
        '
        Me.imgSmallImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.imgSmallImages, "imgSmallImages")
        Me.imgSmallImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiAddImage, Me.ToolStripSeparator2, Me.tsiDeleteImage, Me.tsiExportImage, Me.ToolStripSeparator3, Me.tsiViewImageAs})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'tsiAddImage
        '
        Me.tsiAddImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiAddImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiAddImageFromDocument, Me.tsiAddImageFromFileSystem})
        Me.tsiAddImage.Image = My.Resources.Resources.picture_add
        resources.ApplyResources(Me.tsiAddImage, "tsiAddImage")
        Me.tsiAddImage.Name = "tsiAddImage"
        '
        'tsiAddImageFromDocument
        '
        Me.tsiAddImageFromDocument.Name = "tsiAddImageFromDocument"
        resources.ApplyResources(Me.tsiAddImageFromDocument, "tsiAddImageFromDocument")
        '
        'tsiAddImageFromFileSystem
        '
        Me.tsiAddImageFromFileSystem.Name = "tsiAddImageFromFileSystem"
        resources.ApplyResources(Me.tsiAddImageFromFileSystem, "tsiAddImageFromFileSystem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsiDeleteImage
        '
        Me.tsiDeleteImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiDeleteImage.Image = My.Resources.Resources.picture_delete
        resources.ApplyResources(Me.tsiDeleteImage, "tsiDeleteImage")
        Me.tsiDeleteImage.Name = "tsiDeleteImage"
        '
        'tsiExportImage
        '
        Me.tsiExportImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiExportImage.Image = My.Resources.Resources.picture_go
        resources.ApplyResources(Me.tsiExportImage, "tsiExportImage")
        Me.tsiExportImage.Name = "tsiExportImage"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsiViewImageAs
        '
        Me.tsiViewImageAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiViewImageAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiViewTiles, Me.tsiViewIcons, Me.tsiViewList, Me.tsiViewDetails})
        Me.tsiViewImageAs.Image = My.Resources.Resources.application_view_tile
        resources.ApplyResources(Me.tsiViewImageAs, "tsiViewImageAs")
        Me.tsiViewImageAs.Name = "tsiViewImageAs"
        '
        'tsiViewTiles
        '
        Me.tsiViewTiles.Name = "tsiViewTiles"
        resources.ApplyResources(Me.tsiViewTiles, "tsiViewTiles")
        Me.tsiViewTiles.Tag = "4"
        '
        'tsiViewIcons
        '
        Me.tsiViewIcons.Name = "tsiViewIcons"
        resources.ApplyResources(Me.tsiViewIcons, "tsiViewIcons")
        Me.tsiViewIcons.Tag = "0"
        '
        'tsiViewList
        '
        Me.tsiViewList.Name = "tsiViewList"
        resources.ApplyResources(Me.tsiViewList, "tsiViewList")
        Me.tsiViewList.Tag = "3"
        '
        'tsiViewDetails
        '
        Me.tsiViewDetails.Name = "tsiViewDetails"
        resources.ApplyResources(Me.tsiViewDetails, "tsiViewDetails")
        Me.tsiViewDetails.Tag = "1"
        '
        'tpCallbacks
        '
        Me.tpCallbacks.Controls.Add(Me.Scintilla2)
        Me.tpCallbacks.Controls.Add(Me.ToolStrip3)
        resources.ApplyResources(Me.tpCallbacks, "tpCallbacks")
        Me.tpCallbacks.Name = "tpCallbacks"
        Me.tpCallbacks.UseVisualStyleBackColor = True
        '
        'Scintilla2
        '
        Me.Scintilla2.AllowDrop = True
        Me.Scintilla2.AutoComplete.IsCaseSensitive = False
        Me.Scintilla2.AutoComplete.ListString = ""
        Me.Scintilla2.AutoComplete.TriggerChars = CType(resources.GetObject("Scintilla2.AutoComplete.TriggerChars"), System.Collections.Generic.List(Of String))
        Me.Scintilla2.ConfigurationManager.Language = "vbscript"
        resources.ApplyResources(Me.Scintilla2, "Scintilla2")
        Me.Scintilla2.Indentation.ShowGuides = True
        Me.Scintilla2.Indentation.SmartIndentType = ScintillaNet.SmartIndent.Simple
        Me.Scintilla2.Indentation.TabWidth = 5
        Me.Scintilla2.IsBraceMatching = True
        Me.Scintilla2.Lexing.Lexer = ScintillaNet.Lexer.VBScript
        Me.Scintilla2.Lexing.LexerName = "vbscript"
        Me.Scintilla2.Lexing.LineCommentPrefix = ""
        Me.Scintilla2.Lexing.StreamCommentPrefix = ""
        Me.Scintilla2.Lexing.StreamCommentSufix = ""
        Me.Scintilla2.LineWrap.Mode = ScintillaNet.WrapMode.Char
        Me.Scintilla2.LongLines.EdgeColor = System.Drawing.Color.Gray
        Me.Scintilla2.Margins.Margin0.Width = 20
        Me.Scintilla2.Margins.Margin1.Width = 0
        Me.Scintilla2.Margins.Margin2.Width = 20
        Me.Scintilla2.Name = "Scintilla2"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiSaveCallBacksAs})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'tsiSaveCallBacksAs
        '
        Me.tsiSaveCallBacksAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiSaveCallBacksAs.Image = My.Resources.Resources.disk
        resources.ApplyResources(Me.tsiSaveCallBacksAs, "tsiSaveCallBacksAs")
        Me.tsiSaveCallBacksAs.Name = "tsiSaveCallBacksAs"
        '
        'imgTabs
        '
        Me.imgTabs.ImageStream = CType(resources.GetObject("imgTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTabs.Images.SetKeyName(0, "source_code.png")
        Me.imgTabs.Images.SetKeyName(1, "page_code.png")
        Me.imgTabs.Images.SetKeyName(2, "picture.png")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.RoyalBlue
        Me.Panel1.Controls.Add(Me.lblCustomUI)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblCustomUI
        '
        resources.ApplyResources(Me.lblCustomUI, "lblCustomUI")
        Me.lblCustomUI.ForeColor = System.Drawing.Color.White
        Me.lblCustomUI.Name = "lblCustomUI"
        '
        'frmEditor
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.DockAreas = CType(WeifenLuo.WinFormsUI.Docking.DockAreas.Document, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "frmEditor"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Document
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpEditor.ResumeLayout(False)
        Me.tpEditor.PerformLayout()
        CType(Me.Scintilla1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.tpImages.ResumeLayout(False)
        Me.tpImages.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.tpCallbacks.ResumeLayout(False)
        Me.tpCallbacks.PerformLayout()
        CType(Me.Scintilla2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsiImportCustomUI As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiExportCustomUI As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiGenerateCallBacks As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiValidateCustomUI As System.Windows.Forms.ToolStripButton
    Friend WithEvents Scintilla1 As ScintillaNet.Scintilla
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpEditor As System.Windows.Forms.TabPage
    Friend WithEvents tpImages As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCustomUI As System.Windows.Forms.Label
    Friend WithEvents tpCallbacks As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents imgTabs As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiDeleteImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiExportImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiViewImageAs As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Scintilla2 As ScintillaNet.Scintilla
    Friend WithEvents tsiSaveCallBacksAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiViewTiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgLargeImages As System.Windows.Forms.ImageList
    Friend WithEvents imgSmallImages As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewTile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiAddImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiDeleteImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiEditImageID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiAddImage As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsiAddImageFromDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiAddImageFromFileSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAddImagesFromDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAddImagesFromFileSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiUncomment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiValidateXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiShowSnippets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
End Class
