<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim DockPanelSkin1 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Dim AutoHideStripSkin1 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient1 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient1 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient2 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient2 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient5 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient6 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient3 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient3 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient7 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient4 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.msAppBar = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExcel2007File = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPowerPoint2007File = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWord2007File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExcel2010File = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPowerPoint2010File = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWord2010File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCommentOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncomment = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFindPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.miIncrementalSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.miReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGoTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.BookmarksToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToggleBookmark = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.miNextBookmark = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPreviousBookmark = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.miClearAllBookmarks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.miZoomReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFoldAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUnfoldAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCollapseCurrentLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncollapseCurrentLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miViewToolbox = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAppBar = New System.Windows.Forms.ToolStrip()
        Me.tsiOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsiSave = New System.Windows.Forms.ToolStripButton()
        Me.tsiPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiCut = New System.Windows.Forms.ToolStripButton()
        Me.tsiCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsiPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsiRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiQuickFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsiZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiCommentOut = New System.Windows.Forms.ToolStripButton()
        Me.tsiUnComment = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.dckPanel = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.msAppBar.SuspendLayout()
        Me.tsAppBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'msAppBar
        '
        Me.msAppBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.msAppBar, "msAppBar")
        Me.msAppBar.Name = "msAppBar"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ToolStripMenuItem1, Me.miOpen, Me.ToolStripMenuItem2, Me.miSave, Me.miSaveAs, Me.ToolStripMenuItem3, Me.miPrintPreview, Me.miPrint, Me.ToolStripMenuItem4, Me.miRecentFiles, Me.ToolStripMenuItem11, Me.miExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExcel2007File, Me.miPowerPoint2007File, Me.miWord2007File, Me.ToolStripMenuItem12, Me.miExcel2010File, Me.miPowerPoint2010File, Me.miWord2010File})
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        resources.ApplyResources(Me.NewToolStripMenuItem, "NewToolStripMenuItem")
        '
        'miExcel2007File
        '
        Me.miExcel2007File.Name = "miExcel2007File"
        resources.ApplyResources(Me.miExcel2007File, "miExcel2007File")
        '
        'miPowerPoint2007File
        '
        Me.miPowerPoint2007File.Name = "miPowerPoint2007File"
        resources.ApplyResources(Me.miPowerPoint2007File, "miPowerPoint2007File")
        '
        'miWord2007File
        '
        Me.miWord2007File.Name = "miWord2007File"
        resources.ApplyResources(Me.miWord2007File, "miWord2007File")
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        resources.ApplyResources(Me.ToolStripMenuItem12, "ToolStripMenuItem12")
        '
        'miExcel2010File
        '
        Me.miExcel2010File.Name = "miExcel2010File"
        resources.ApplyResources(Me.miExcel2010File, "miExcel2010File")
        '
        'miPowerPoint2010File
        '
        Me.miPowerPoint2010File.Name = "miPowerPoint2010File"
        resources.ApplyResources(Me.miPowerPoint2010File, "miPowerPoint2010File")
        '
        'miWord2010File
        '
        Me.miWord2010File.Name = "miWord2010File"
        resources.ApplyResources(Me.miWord2010File, "miWord2010File")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'miOpen
        '
        Me.miOpen.Image = My.Resources.Resources.folder
        Me.miOpen.Name = "miOpen"
        resources.ApplyResources(Me.miOpen, "miOpen")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'miSave
        '
        resources.ApplyResources(Me.miSave, "miSave")
        Me.miSave.Image = My.Resources.Resources.disk
        Me.miSave.Name = "miSave"
        '
        'miSaveAs
        '
        resources.ApplyResources(Me.miSaveAs, "miSaveAs")
        Me.miSaveAs.Name = "miSaveAs"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'miPrintPreview
        '
        resources.ApplyResources(Me.miPrintPreview, "miPrintPreview")
        Me.miPrintPreview.Name = "miPrintPreview"
        '
        'miPrint
        '
        resources.ApplyResources(Me.miPrint, "miPrint")
        Me.miPrint.Image = My.Resources.Resources.printer
        Me.miPrint.Name = "miPrint"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'miRecentFiles
        '
        Me.miRecentFiles.Name = "miRecentFiles"
        resources.ApplyResources(Me.miRecentFiles, "miRecentFiles")
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        resources.ApplyResources(Me.ToolStripMenuItem11, "ToolStripMenuItem11")
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        resources.ApplyResources(Me.miExit, "miExit")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miUndo, Me.miRedo, Me.ToolStripMenuItem5, Me.miCut, Me.miCopy, Me.miPaste, Me.miSelectAll, Me.ToolStripMenuItem7, Me.AdvancedToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'miUndo
        '
        Me.miUndo.Image = My.Resources.Resources.arrow_undo
        Me.miUndo.Name = "miUndo"
        resources.ApplyResources(Me.miUndo, "miUndo")
        '
        'miRedo
        '
        Me.miRedo.Image = My.Resources.Resources.arrow_redo
        Me.miRedo.Name = "miRedo"
        resources.ApplyResources(Me.miRedo, "miRedo")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'miCut
        '
        Me.miCut.Image = My.Resources.Resources.cut
        Me.miCut.Name = "miCut"
        resources.ApplyResources(Me.miCut, "miCut")
        '
        'miCopy
        '
        Me.miCopy.Image = My.Resources.Resources.page_copy
        Me.miCopy.Name = "miCopy"
        resources.ApplyResources(Me.miCopy, "miCopy")
        '
        'miPaste
        '
        Me.miPaste.Image = My.Resources.Resources.paste_plain
        Me.miPaste.Name = "miPaste"
        resources.ApplyResources(Me.miPaste, "miPaste")
        '
        'miSelectAll
        '
        Me.miSelectAll.Name = "miSelectAll"
        resources.ApplyResources(Me.miSelectAll, "miSelectAll")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCommentOut, Me.miUncomment})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        resources.ApplyResources(Me.AdvancedToolStripMenuItem, "AdvancedToolStripMenuItem")
        '
        'miCommentOut
        '
        Me.miCommentOut.Image = My.Resources.Resources.commentout
        resources.ApplyResources(Me.miCommentOut, "miCommentOut")
        Me.miCommentOut.Name = "miCommentOut"
        '
        'miUncomment
        '
        Me.miUncomment.Image = My.Resources.Resources.uncomment1
        resources.ApplyResources(Me.miUncomment, "miUncomment")
        Me.miUncomment.Name = "miUncomment"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFind, Me.miFindNext, Me.miFindPrevious, Me.miIncrementalSearch, Me.ToolStripMenuItem9, Me.miReplace, Me.miGoTo, Me.ToolStripMenuItem18, Me.BookmarksToolStripMenuItem1})
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        resources.ApplyResources(Me.SearchToolStripMenuItem, "SearchToolStripMenuItem")
        '
        'miFind
        '
        Me.miFind.Image = My.Resources.Resources.page_find
        Me.miFind.Name = "miFind"
        resources.ApplyResources(Me.miFind, "miFind")
        '
        'miFindNext
        '
        Me.miFindNext.Name = "miFindNext"
        resources.ApplyResources(Me.miFindNext, "miFindNext")
        '
        'miFindPrevious
        '
        Me.miFindPrevious.Name = "miFindPrevious"
        resources.ApplyResources(Me.miFindPrevious, "miFindPrevious")
        '
        'miIncrementalSearch
        '
        Me.miIncrementalSearch.Name = "miIncrementalSearch"
        resources.ApplyResources(Me.miIncrementalSearch, "miIncrementalSearch")
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        '
        'miReplace
        '
        Me.miReplace.Image = My.Resources.Resources.text_replace
        Me.miReplace.Name = "miReplace"
        resources.ApplyResources(Me.miReplace, "miReplace")
        '
        'miGoTo
        '
        Me.miGoTo.Name = "miGoTo"
        resources.ApplyResources(Me.miGoTo, "miGoTo")
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        resources.ApplyResources(Me.ToolStripMenuItem18, "ToolStripMenuItem18")
        '
        'BookmarksToolStripMenuItem1
        '
        Me.BookmarksToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miToggleBookmark, Me.ToolStripMenuItem19, Me.miNextBookmark, Me.miPreviousBookmark, Me.ToolStripMenuItem20, Me.miClearAllBookmarks})
        Me.BookmarksToolStripMenuItem1.Name = "BookmarksToolStripMenuItem1"
        resources.ApplyResources(Me.BookmarksToolStripMenuItem1, "BookmarksToolStripMenuItem1")
        '
        'miToggleBookmark
        '
        Me.miToggleBookmark.Name = "miToggleBookmark"
        resources.ApplyResources(Me.miToggleBookmark, "miToggleBookmark")
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        resources.ApplyResources(Me.ToolStripMenuItem19, "ToolStripMenuItem19")
        '
        'miNextBookmark
        '
        Me.miNextBookmark.Name = "miNextBookmark"
        resources.ApplyResources(Me.miNextBookmark, "miNextBookmark")
        '
        'miPreviousBookmark
        '
        Me.miPreviousBookmark.Name = "miPreviousBookmark"
        resources.ApplyResources(Me.miPreviousBookmark, "miPreviousBookmark")
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        resources.ApplyResources(Me.ToolStripMenuItem20, "ToolStripMenuItem20")
        '
        'miClearAllBookmarks
        '
        Me.miClearAllBookmarks.Name = "miClearAllBookmarks"
        resources.ApplyResources(Me.miClearAllBookmarks, "miClearAllBookmarks")
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomToolStripMenuItem, Me.ToolStripMenuItem15, Me.miFoldAll, Me.miUnfoldAll, Me.miCollapseCurrentLevel, Me.miUncollapseCurrentLevel, Me.ToolStripMenuItem6, Me.miViewToolbox, Me.ToolStripMenuItem10, Me.miFullScreen})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        resources.ApplyResources(Me.ViewToolStripMenuItem, "ViewToolStripMenuItem")
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miZoomIn, Me.miZoomOut, Me.ToolStripMenuItem8, Me.miZoomReset})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        resources.ApplyResources(Me.ZoomToolStripMenuItem, "ZoomToolStripMenuItem")
        '
        'miZoomIn
        '
        Me.miZoomIn.Image = My.Resources.Resources.zoom_in
        Me.miZoomIn.Name = "miZoomIn"
        resources.ApplyResources(Me.miZoomIn, "miZoomIn")
        '
        'miZoomOut
        '
        Me.miZoomOut.Image = My.Resources.Resources.zoom_out
        Me.miZoomOut.Name = "miZoomOut"
        resources.ApplyResources(Me.miZoomOut, "miZoomOut")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'miZoomReset
        '
        Me.miZoomReset.Name = "miZoomReset"
        resources.ApplyResources(Me.miZoomReset, "miZoomReset")
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        resources.ApplyResources(Me.ToolStripMenuItem15, "ToolStripMenuItem15")
        '
        'miFoldAll
        '
        Me.miFoldAll.Name = "miFoldAll"
        resources.ApplyResources(Me.miFoldAll, "miFoldAll")
        '
        'miUnfoldAll
        '
        Me.miUnfoldAll.Name = "miUnfoldAll"
        resources.ApplyResources(Me.miUnfoldAll, "miUnfoldAll")
        '
        'miCollapseCurrentLevel
        '
        Me.miCollapseCurrentLevel.Name = "miCollapseCurrentLevel"
        resources.ApplyResources(Me.miCollapseCurrentLevel, "miCollapseCurrentLevel")
        '
        'miUncollapseCurrentLevel
        '
        Me.miUncollapseCurrentLevel.Name = "miUncollapseCurrentLevel"
        resources.ApplyResources(Me.miUncollapseCurrentLevel, "miUncollapseCurrentLevel")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'miViewToolbox
        '
        Me.miViewToolbox.Image = My.Resources.Resources.toolbox
        Me.miViewToolbox.Name = "miViewToolbox"
        resources.ApplyResources(Me.miViewToolbox, "miViewToolbox")
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(Me.ToolStripMenuItem10, "ToolStripMenuItem10")
        '
        'miFullScreen
        '
        Me.miFullScreen.Image = My.Resources.Resources.monitor
        Me.miFullScreen.Name = "miFullScreen"
        resources.ApplyResources(Me.miFullScreen, "miFullScreen")
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miOptions})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'miOptions
        '
        Me.miOptions.Image = My.Resources.Resources.setting_tools
        Me.miOptions.Name = "miOptions"
        resources.ApplyResources(Me.miOptions, "miOptions")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCheckForUpdates, Me.ToolStripMenuItem13, Me.miAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'miCheckForUpdates
        '
        Me.miCheckForUpdates.Image = My.Resources.Resources.update
        Me.miCheckForUpdates.Name = "miCheckForUpdates"
        resources.ApplyResources(Me.miCheckForUpdates, "miCheckForUpdates")
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        resources.ApplyResources(Me.ToolStripMenuItem13, "ToolStripMenuItem13")
        '
        'miAbout
        '
        Me.miAbout.Name = "miAbout"
        resources.ApplyResources(Me.miAbout, "miAbout")
        '
        'tsAppBar
        '
        Me.tsAppBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiOpen, Me.tsiSave, Me.tsiPrint, Me.ToolStripSeparator1, Me.tsiCut, Me.tsiCopy, Me.tsiPaste, Me.ToolStripSeparator3, Me.tsiUndo, Me.tsiRedo, Me.ToolStripSeparator4, Me.tsiQuickFind, Me.ToolStripSeparator2, Me.tsiZoomIn, Me.tsiZoomOut, Me.ToolStripSeparator5, Me.tsiCommentOut, Me.tsiUnComment})
        resources.ApplyResources(Me.tsAppBar, "tsAppBar")
        Me.tsAppBar.Name = "tsAppBar"
        '
        'tsiOpen
        '
        Me.tsiOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiOpen.Image = My.Resources.Resources.folder
        resources.ApplyResources(Me.tsiOpen, "tsiOpen")
        Me.tsiOpen.Name = "tsiOpen"
        '
        'tsiSave
        '
        Me.tsiSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsiSave, "tsiSave")
        Me.tsiSave.Image = My.Resources.Resources.disk
        Me.tsiSave.Name = "tsiSave"
        '
        'tsiPrint
        '
        Me.tsiPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsiPrint, "tsiPrint")
        Me.tsiPrint.Image = My.Resources.Resources.printer
        Me.tsiPrint.Name = "tsiPrint"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsiCut
        '
        Me.tsiCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiCut.Image = My.Resources.Resources.cut
        resources.ApplyResources(Me.tsiCut, "tsiCut")
        Me.tsiCut.Name = "tsiCut"
        '
        'tsiCopy
        '
        Me.tsiCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiCopy.Image = My.Resources.Resources.page_copy
        resources.ApplyResources(Me.tsiCopy, "tsiCopy")
        Me.tsiCopy.Name = "tsiCopy"
        '
        'tsiPaste
        '
        Me.tsiPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiPaste.Image = My.Resources.Resources.paste_plain
        resources.ApplyResources(Me.tsiPaste, "tsiPaste")
        Me.tsiPaste.Name = "tsiPaste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsiUndo
        '
        Me.tsiUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiUndo.Image = My.Resources.Resources.arrow_undo
        resources.ApplyResources(Me.tsiUndo, "tsiUndo")
        Me.tsiUndo.Name = "tsiUndo"
        '
        'tsiRedo
        '
        Me.tsiRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiRedo.Image = My.Resources.Resources.arrow_redo
        resources.ApplyResources(Me.tsiRedo, "tsiRedo")
        Me.tsiRedo.Name = "tsiRedo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsiQuickFind
        '
        Me.tsiQuickFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiQuickFind.Image = My.Resources.Resources.page_find
        resources.ApplyResources(Me.tsiQuickFind, "tsiQuickFind")
        Me.tsiQuickFind.Name = "tsiQuickFind"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsiZoomIn
        '
        Me.tsiZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiZoomIn.Image = My.Resources.Resources.zoom_in
        resources.ApplyResources(Me.tsiZoomIn, "tsiZoomIn")
        Me.tsiZoomIn.Name = "tsiZoomIn"
        '
        'tsiZoomOut
        '
        Me.tsiZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiZoomOut.Image = My.Resources.Resources.zoom_out
        resources.ApplyResources(Me.tsiZoomOut, "tsiZoomOut")
        Me.tsiZoomOut.Name = "tsiZoomOut"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsiCommentOut
        '
        Me.tsiCommentOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiCommentOut.Image = My.Resources.Resources.commentout
        resources.ApplyResources(Me.tsiCommentOut, "tsiCommentOut")
        Me.tsiCommentOut.Name = "tsiCommentOut"
        '
        'tsiUnComment
        '
        Me.tsiUnComment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsiUnComment.Image = My.Resources.Resources.uncomment1
        resources.ApplyResources(Me.tsiUnComment, "tsiUnComment")
        Me.tsiUnComment.Name = "tsiUnComment"
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'dckPanel
        '
        Me.dckPanel.ActiveAutoHideContent = Nothing
        Me.dckPanel.AllowDrop = True
        resources.ApplyResources(Me.dckPanel, "dckPanel")
        Me.dckPanel.DockBackColor = System.Drawing.SystemColors.ButtonShadow
        Me.dckPanel.Name = "dckPanel"
        Me.dckPanel.ShowDocumentIcon = True
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient1
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        AutoHideStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient2
        TabGradient5.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient5.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient5
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        DockPaneStripSkin1.TextFont = New System.Drawing.Font("Tahoma", 8.25!)
        TabGradient6.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient6
        TabGradient3.EndColor = System.Drawing.SystemColors.Control
        TabGradient3.StartColor = System.Drawing.SystemColors.Control
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient3
        DockPanelGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient3
        TabGradient7.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient7.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient7.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient7
        TabGradient4.EndColor = System.Drawing.Color.Transparent
        TabGradient4.StartColor = System.Drawing.Color.Transparent
        TabGradient4.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient4
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.dckPanel.Theme = New DockPanelTheme.SkinTheme(DockPanelSkin1)
        '
        'frmMain
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dckPanel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsAppBar)
        Me.Controls.Add(Me.msAppBar)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.msAppBar
        Me.Name = "frmMain"
        Me.msAppBar.ResumeLayout(False)
        Me.msAppBar.PerformLayout()
        Me.tsAppBar.ResumeLayout(False)
        Me.tsAppBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msAppBar As System.Windows.Forms.MenuStrip
    Friend WithEvents tsAppBar As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiQuickFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miExcel2007File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPowerPoint2007File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWord2007File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miRecentFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiUnComment As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiCommentOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCommentOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUncomment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dckPanel As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents miOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miZoomReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFoldAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUnfoldAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miCollapseCurrentLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUncollapseCurrentLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFindNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miFindPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miIncrementalSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miGoTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BookmarksToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miToggleBookmark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miNextBookmark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPreviousBookmark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miClearAllBookmarks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miFullScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miExcel2010File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miPowerPoint2010File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWord2010File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miViewToolbox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator

End Class
