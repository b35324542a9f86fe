<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmExplorer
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
        Me.components = New System.ComponentModel.Container
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Imported", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Media", System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExplorer))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsiProperties = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsiViewFiles = New System.Windows.Forms.ToolStripButton
        Me.tsiViewImages = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsiAddCustomUI = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsiAdd2007CustomUI = New System.Windows.Forms.ToolStripMenuItem
        Me.Add2010CustomUIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsiAddImages = New System.Windows.Forms.ToolStripButton
        Me.tsiDeleteImages = New System.Windows.Forms.ToolStripButton
        Me.tsiExportImages = New System.Windows.Forms.ToolStripButton
        Me.tsiViewImagesAs = New System.Windows.Forms.ToolStripSplitButton
        Me.tsiViewTiles = New System.Windows.Forms.ToolStripMenuItem
        Me.tsiViewIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.tsiViewList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsiViewDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.tvOutline = New System.Windows.Forms.TreeView
        Me.cmTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiAddCustomUI = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiAdd2007CustomUI = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiAdd2010CustomUI = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiRemoveCustomUI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmiAssignImageToPart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiAssignImageToRibbonX12 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiAssignImageToRibbonX14 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiRemoveImageFromPart = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiEditImageIDTreeView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmiAddImagesTreeView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiDeleteImagesTreeView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiExportImagesTreeView = New System.Windows.Forms.ToolStripMenuItem
        Me.lstImages = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.cmListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiViewTile = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiViewIcons = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiViewList = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiViewDetails = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmiAddImages = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiDeleteImages = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiExportImages = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.cmTreeView.SuspendLayout()
        Me.cmListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiProperties, Me.ToolStripSeparator1, Me.tsiViewFiles, Me.tsiViewImages, Me.ToolStripSeparator2, Me.tsiAddCustomUI, Me.tsiAddImages, Me.tsiDeleteImages, Me.tsiExportImages, Me.tsiViewImagesAs})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(292, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsiProperties
        '
        Me.tsiProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiProperties.Image = Global.OfficeUIEditor.My.Resources.Resources.document_info
        Me.tsiProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiProperties.Name = "tsiProperties"
        Me.tsiProperties.Size = New System.Drawing.Size(23, 22)
        Me.tsiProperties.Text = "Properties"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsiViewFiles
        '
        Me.tsiViewFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiViewFiles.Image = Global.OfficeUIEditor.My.Resources.Resources.category
        Me.tsiViewFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiViewFiles.Name = "tsiViewFiles"
        Me.tsiViewFiles.Size = New System.Drawing.Size(23, 22)
        Me.tsiViewFiles.Text = "View Files"
        '
        'tsiViewImages
        '
        Me.tsiViewImages.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiViewImages.Image = Global.OfficeUIEditor.My.Resources.Resources.picture
        Me.tsiViewImages.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiViewImages.Name = "tsiViewImages"
        Me.tsiViewImages.Size = New System.Drawing.Size(23, 22)
        Me.tsiViewImages.Text = "View Images"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsiAddCustomUI
        '
        Me.tsiAddCustomUI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiAddCustomUI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiAdd2007CustomUI, Me.Add2010CustomUIToolStripMenuItem})
        Me.tsiAddCustomUI.Image = Global.OfficeUIEditor.My.Resources.Resources.page_code
        Me.tsiAddCustomUI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiAddCustomUI.Name = "tsiAddCustomUI"
        Me.tsiAddCustomUI.Size = New System.Drawing.Size(29, 22)
        Me.tsiAddCustomUI.Text = "Add CustomUI"
        '
        'tsiAdd2007CustomUI
        '
        Me.tsiAdd2007CustomUI.Name = "tsiAdd2007CustomUI"
        Me.tsiAdd2007CustomUI.Size = New System.Drawing.Size(181, 22)
        Me.tsiAdd2007CustomUI.Text = "Add 2007 CustomUI"
        '
        'Add2010CustomUIToolStripMenuItem
        '
        Me.Add2010CustomUIToolStripMenuItem.Name = "Add2010CustomUIToolStripMenuItem"
        Me.Add2010CustomUIToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.Add2010CustomUIToolStripMenuItem.Text = "Add 2010 CustomUI"
        '
        'tsiAddImages
        '
        Me.tsiAddImages.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiAddImages.Image = Global.OfficeUIEditor.My.Resources.Resources.picture_add
        Me.tsiAddImages.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiAddImages.Name = "tsiAddImages"
        Me.tsiAddImages.Size = New System.Drawing.Size(23, 22)
        Me.tsiAddImages.Text = "Add Image(s)"
        Me.tsiAddImages.Visible = False
        '
        'tsiDeleteImages
        '
        Me.tsiDeleteImages.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiDeleteImages.Image = Global.OfficeUIEditor.My.Resources.Resources.picture_delete
        Me.tsiDeleteImages.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiDeleteImages.Name = "tsiDeleteImages"
        Me.tsiDeleteImages.Size = New System.Drawing.Size(23, 22)
        Me.tsiDeleteImages.Text = "Delete Image(s)"
        Me.tsiDeleteImages.Visible = False
        '
        'tsiExportImages
        '
        Me.tsiExportImages.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiExportImages.Image = Global.OfficeUIEditor.My.Resources.Resources.picture_go
        Me.tsiExportImages.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiExportImages.Name = "tsiExportImages"
        Me.tsiExportImages.Size = New System.Drawing.Size(23, 22)
        Me.tsiExportImages.Text = "Export Image(s)"
        Me.tsiExportImages.Visible = False
        '
        'tsiViewImagesAs
        '
        Me.tsiViewImagesAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiViewImagesAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiViewTiles, Me.tsiViewIcons, Me.tsiViewList, Me.tsiViewDetail})
        Me.tsiViewImagesAs.Image = Global.OfficeUIEditor.My.Resources.Resources.application_view_tile
        Me.tsiViewImagesAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsiViewImagesAs.Name = "tsiViewImagesAs"
        Me.tsiViewImagesAs.Size = New System.Drawing.Size(32, 22)
        Me.tsiViewImagesAs.Text = "View Images As"
        Me.tsiViewImagesAs.Visible = False
        '
        'tsiViewTiles
        '
        Me.tsiViewTiles.Name = "tsiViewTiles"
        Me.tsiViewTiles.Size = New System.Drawing.Size(112, 22)
        Me.tsiViewTiles.Text = "Tiles"
        '
        'tsiViewIcons
        '
        Me.tsiViewIcons.Name = "tsiViewIcons"
        Me.tsiViewIcons.Size = New System.Drawing.Size(112, 22)
        Me.tsiViewIcons.Text = "Icons"
        '
        'tsiViewList
        '
        Me.tsiViewList.Name = "tsiViewList"
        Me.tsiViewList.Size = New System.Drawing.Size(112, 22)
        Me.tsiViewList.Text = "List"
        '
        'tsiViewDetail
        '
        Me.tsiViewDetail.Name = "tsiViewDetail"
        Me.tsiViewDetail.Size = New System.Drawing.Size(112, 22)
        Me.tsiViewDetail.Text = "Detail"
        '
        'tvOutline
        '
        Me.tvOutline.AllowDrop = True
        Me.tvOutline.ContextMenuStrip = Me.cmTreeView
        Me.tvOutline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvOutline.LabelEdit = True
        Me.tvOutline.Location = New System.Drawing.Point(0, 25)
        Me.tvOutline.Name = "tvOutline"
        Me.tvOutline.Size = New System.Drawing.Size(292, 639)
        Me.tvOutline.TabIndex = 1
        '
        'cmTreeView
        '
        Me.cmTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiAddCustomUI, Me.cmiRemoveCustomUI, Me.ToolStripSeparator3, Me.cmiAssignImageToPart, Me.cmiRemoveImageFromPart, Me.cmiEditImageIDTreeView, Me.ToolStripSeparator4, Me.cmiAddImagesTreeView, Me.cmiDeleteImagesTreeView, Me.cmiExportImagesTreeView})
        Me.cmTreeView.Name = "cmListView"
        Me.cmTreeView.Size = New System.Drawing.Size(258, 192)
        '
        'cmiAddCustomUI
        '
        Me.cmiAddCustomUI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiAdd2007CustomUI, Me.cmiAdd2010CustomUI})
        Me.cmiAddCustomUI.Name = "cmiAddCustomUI"
        Me.cmiAddCustomUI.Size = New System.Drawing.Size(257, 22)
        Me.cmiAddCustomUI.Text = "Add CustomUI"
        '
        'cmiAdd2007CustomUI
        '
        Me.cmiAdd2007CustomUI.Name = "cmiAdd2007CustomUI"
        Me.cmiAdd2007CustomUI.Size = New System.Drawing.Size(141, 22)
        Me.cmiAdd2007CustomUI.Text = "Office 2007"
        '
        'cmiAdd2010CustomUI
        '
        Me.cmiAdd2010CustomUI.Name = "cmiAdd2010CustomUI"
        Me.cmiAdd2010CustomUI.Size = New System.Drawing.Size(141, 22)
        Me.cmiAdd2010CustomUI.Text = "Office 2010"
        '
        'cmiRemoveCustomUI
        '
        Me.cmiRemoveCustomUI.Name = "cmiRemoveCustomUI"
        Me.cmiRemoveCustomUI.Size = New System.Drawing.Size(257, 22)
        Me.cmiRemoveCustomUI.Text = "Remove CustomUI"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(254, 6)
        '
        'cmiAssignImageToPart
        '
        Me.cmiAssignImageToPart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiAssignImageToRibbonX12, Me.cmiAssignImageToRibbonX14})
        Me.cmiAssignImageToPart.Name = "cmiAssignImageToPart"
        Me.cmiAssignImageToPart.Size = New System.Drawing.Size(257, 22)
        Me.cmiAssignImageToPart.Text = "Assign image to"
        '
        'cmiAssignImageToRibbonX12
        '
        Me.cmiAssignImageToRibbonX12.Name = "cmiAssignImageToRibbonX12"
        Me.cmiAssignImageToRibbonX12.Size = New System.Drawing.Size(136, 22)
        Me.cmiAssignImageToRibbonX12.Text = "RibbonX12"
        '
        'cmiAssignImageToRibbonX14
        '
        Me.cmiAssignImageToRibbonX14.Name = "cmiAssignImageToRibbonX14"
        Me.cmiAssignImageToRibbonX14.Size = New System.Drawing.Size(136, 22)
        Me.cmiAssignImageToRibbonX14.Text = "RibbonX14"
        '
        'cmiRemoveImageFromPart
        '
        Me.cmiRemoveImageFromPart.Name = "cmiRemoveImageFromPart"
        Me.cmiRemoveImageFromPart.Size = New System.Drawing.Size(257, 22)
        Me.cmiRemoveImageFromPart.Text = "Unassign image from CustomUI Part"
        '
        'cmiEditImageIDTreeView
        '
        Me.cmiEditImageIDTreeView.Name = "cmiEditImageIDTreeView"
        Me.cmiEditImageIDTreeView.Size = New System.Drawing.Size(257, 22)
        Me.cmiEditImageIDTreeView.Text = "Edit Image ID"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(254, 6)
        '
        'cmiAddImagesTreeView
        '
        Me.cmiAddImagesTreeView.Name = "cmiAddImagesTreeView"
        Me.cmiAddImagesTreeView.Size = New System.Drawing.Size(257, 22)
        Me.cmiAddImagesTreeView.Text = "Import image(s) into document"
        '
        'cmiDeleteImagesTreeView
        '
        Me.cmiDeleteImagesTreeView.Name = "cmiDeleteImagesTreeView"
        Me.cmiDeleteImagesTreeView.Size = New System.Drawing.Size(257, 22)
        Me.cmiDeleteImagesTreeView.Text = "Delete Image from document"
        '
        'cmiExportImagesTreeView
        '
        Me.cmiExportImagesTreeView.Name = "cmiExportImagesTreeView"
        Me.cmiExportImagesTreeView.Size = New System.Drawing.Size(257, 22)
        Me.cmiExportImagesTreeView.Text = "Export Image"
        '
        'lstImages
        '
        Me.lstImages.AllowDrop = True
        Me.lstImages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstImages.ContextMenuStrip = Me.cmListView
        Me.lstImages.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewGroup1.Header = "Imported"
        ListViewGroup1.Name = "ListViewGroup1"
        ListViewGroup2.Header = "Media"
        ListViewGroup2.Name = "ListViewGroup2"
        Me.lstImages.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.lstImages.Location = New System.Drawing.Point(0, 25)
        Me.lstImages.Name = "lstImages"
        Me.lstImages.Size = New System.Drawing.Size(292, 639)
        Me.lstImages.TabIndex = 2
        Me.lstImages.UseCompatibleStateImageBehavior = False
        '
        'cmListView
        '
        Me.cmListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.ToolStripMenuItem2, Me.cmiAddImages, Me.cmiDeleteImages, Me.cmiExportImages})
        Me.cmListView.Name = "cmListView"
        Me.cmListView.Size = New System.Drawing.Size(164, 98)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiViewTile, Me.cmiViewIcons, Me.cmiViewList, Me.cmiViewDetails})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'cmiViewTile
        '
        Me.cmiViewTile.Name = "cmiViewTile"
        Me.cmiViewTile.Size = New System.Drawing.Size(117, 22)
        Me.cmiViewTile.Text = "Tiles"
        '
        'cmiViewIcons
        '
        Me.cmiViewIcons.Name = "cmiViewIcons"
        Me.cmiViewIcons.Size = New System.Drawing.Size(117, 22)
        Me.cmiViewIcons.Text = "Icons"
        '
        'cmiViewList
        '
        Me.cmiViewList.Name = "cmiViewList"
        Me.cmiViewList.Size = New System.Drawing.Size(117, 22)
        Me.cmiViewList.Text = "List"
        '
        'cmiViewDetails
        '
        Me.cmiViewDetails.Name = "cmiViewDetails"
        Me.cmiViewDetails.Size = New System.Drawing.Size(117, 22)
        Me.cmiViewDetails.Text = "Details"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 6)
        '
        'cmiAddImages
        '
        Me.cmiAddImages.Name = "cmiAddImages"
        Me.cmiAddImages.Size = New System.Drawing.Size(163, 22)
        Me.cmiAddImages.Text = "Add Image(s)"
        '
        'cmiDeleteImages
        '
        Me.cmiDeleteImages.Name = "cmiDeleteImages"
        Me.cmiDeleteImages.Size = New System.Drawing.Size(163, 22)
        Me.cmiDeleteImages.Text = "Delete Image(s)"
        '
        'cmiExportImages
        '
        Me.cmiExportImages.Name = "cmiExportImages"
        Me.cmiExportImages.Size = New System.Drawing.Size(163, 22)
        Me.cmiExportImages.Text = "Export Image(s)"
        '
        'frmExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 664)
        Me.CloseButton = False
        Me.CloseButtonVisible = False
        Me.Controls.Add(Me.lstImages)
        Me.Controls.Add(Me.tvOutline)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DockAreas = CType((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExplorer"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        Me.Text = "Document Explorer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmTreeView.ResumeLayout(False)
        Me.cmListView.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tvOutline As System.Windows.Forms.TreeView
    Friend WithEvents lstImages As System.Windows.Forms.ListView
    Friend WithEvents tsiProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiViewFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiViewImages As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiAddCustomUI As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsiAdd2007CustomUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Add2010CustomUIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiAddImages As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiDeleteImages As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiExportImages As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiViewImagesAs As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsiViewTiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiViewDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmListView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiAddImages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiDeleteImages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportImages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewTile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiViewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiViewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmTreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiAddCustomUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAdd2007CustomUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAdd2010CustomUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiAddImagesTreeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiDeleteImagesTreeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiExportImagesTreeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiEditImageIDTreeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmiRemoveCustomUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAssignImageToPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiRemoveImageFromPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAssignImageToRibbonX12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiAssignImageToRibbonX14 As System.Windows.Forms.ToolStripMenuItem
End Class
