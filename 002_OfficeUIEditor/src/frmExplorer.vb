' A document window's explorer pane shows an Office package in two views: a tree of its customUI
' parts and image folders, and a list of its imported and media images. Only one view is in front
' at a time. LoadExplorer rebuilds both views from the parent form's package. Handlers that change
' the package first call _IsModified to mark the tab, then reload the views and usually the
' parent's images. Tree node and list item Tags carry the ImageContainer or XMLParts value that a
' handler acts on. Folder captions such as "CustomUI Parts" also serve as keys that the menu, key
' and edit handlers compare against.
Imports OfficeUIEditor.PackageManager
Imports OfficeUIEditor.PackageManager.Images

Public Class frmExplorer

    ''' <summary>
    ''' The owning document window. LoadExplorer reads its Package, and handlers ask it to reload
    ''' images or to open and close parts. The parameterless _IsModified fills this field from the
    ''' containing form when it is Nothing.
    ''' </summary>
    Private _ParentForm As frmDocumentParent
    ''' <summary>
    ''' The package the handlers act on. LoadExplorer replaces it with the parent's current package
    ''' on every reload, so the constructor's value lasts only until the first load.
    ''' </summary>
    Private _Package As Document
    ''' <summary>
    ''' Tree icons, looked up by key through IndexOfKey. The constructor adds every key the tree
    ''' code asks for.
    ''' </summary>
    Private _imgs As New ImageList

    Friend Sub New(ByVal parentForm As frmDocumentParent, ByVal pkg As Document)
        InitializeComponent()
        Me._ParentForm = parentForm
        Me._Package = pkg

        ' Views are switched by z-order rather than visibility. The tree starts in front with
        ' Files checked, and the list sits behind it with Images unchecked.
        Me.tvOutline.BringToFront()
        Me.tsiViewFiles.Checked = True

        Me.lstImages.SendToBack()
        Me.tsiViewImages.Checked = False

        ' These keys are the names used by each IndexOfKey call in this class. A key missing here
        ' would make IndexOfKey return -1.
        Me._imgs.Images.Add("excel", My.Resources.page_white_excel)
        Me._imgs.Images.Add("word", My.Resources.page_white_word)
        Me._imgs.Images.Add("powerpoint", My.Resources.page_white_powerpoint)
        Me._imgs.Images.Add("folder", My.Resources.folder)
        Me._imgs.Images.Add("customui", My.Resources.page_code)
        Me._imgs.Images.Add("picture", My.Resources.picture)

        Me.tvOutline.ImageList = Me._imgs

        ' The list has its own image lists, refilled on each reload under each image's
        ' RelationshipID. The 32-bit depth keeps the alpha channel. Large icons show at 32 x 32,
        ' and small ones keep the ImageList default size.
        Me.lstImages.SmallImageList = New ImageList
        Me.lstImages.SmallImageList.ColorDepth = ColorDepth.Depth32Bit
        Me.lstImages.LargeImageList = New ImageList
        Me.lstImages.LargeImageList.ColorDepth = ColorDepth.Depth32Bit
        Me.lstImages.LargeImageList.ImageSize = New Size(32, 32)
    End Sub

    Private Sub frmExplorer_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Both views are built first, then the column captions are set. Columns 0 to 2 must
        ' already exist, or setting the captions throws.
        Me.LoadExplorer()
        Me._InitializeImages()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree and the list from scratch. The root node is named after the package file
    ''' and holds the CustomUI Parts, CustomUI Images, Imported Images and Media Images folders in
    ''' that order. Imported and media images also go into the list. Handlers that change the
    ''' package call this again rather than patching single nodes.
    ''' </summary>
    Public Sub LoadExplorer()
        ' Without a parent form there is no package source, so nothing is rebuilt and the current
        ' nodes stay as they are.
        If Me._ParentForm Is Nothing Then Return
        ' The parent's package, which Save As replaces with the one of the new file.
        Me._Package = Me._ParentForm.Package

        ' Layout stays suspended on both controls while they are cleared and refilled. It resumes
        ' only after the root node is attached.
        Me.tvOutline.SuspendLayout()
        Me.lstImages.SuspendLayout()

        Me.tvOutline.Nodes.Clear()
        Me.lstImages.Items.Clear()
        ' The list's pictures go with its items, or each reload would add them again.
        Me.lstImages.SmallImageList.Images.Clear()
        Me.lstImages.LargeImageList.Images.Clear()

        Dim parentNode As TreeNode = Nothing
        Dim customUIPartsNode As TreeNode = Nothing
        Dim customUIImagesNode As TreeNode = Nothing
        Dim ribbonX12Node As TreeNode = Nothing
        Dim ribbonX14Node As TreeNode = Nothing
        Dim importedImagesNode As TreeNode = Nothing
        Dim mediaImagesNode As TreeNode = Nothing

        ' The root shows only the file name, with the Excel, Word or PowerPoint icon chosen by
        ' _DocTypeIndex.
        parentNode = New TreeNode(IO.Path.GetFileName(Me._Package.FileName), Me._DocTypeIndex, Me._DocTypeIndex)
        customUIPartsNode = New TreeNode("CustomUI Parts", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))

        Dim alXmlParts As List(Of XMLParts)
        Dim partNode As TreeNode = Nothing
        Dim tRibbonX12Node As TreeNode = Nothing
        Dim tRibbonX14Node As TreeNode = Nothing
        ' Each entry's ToString gives its enum name, which becomes the node text, and the Tag
        ' keeps the XMLParts value. The double-click, Enter, Delete and remove handlers parse that
        ' text back with [Enum].Parse, so it must stay the plain enum name.
        alXmlParts = Me._Package.getCustomUIParts
        Dim i As Integer
        Dim s As String
        If Not alXmlParts Is Nothing Then
            For i = 0 To (alXmlParts.Count - 1)
                s = alXmlParts.Item(i).ToString
                If s = "RibbonX12" Then
                    tRibbonX12Node = New TreeNode(alXmlParts.Item(i).ToString, Me._imgs.Images.IndexOfKey("customui"), Me._imgs.Images.IndexOfKey("customui"))
                    tRibbonX12Node.Tag = XMLParts.RibbonX12
                    partNode = tRibbonX12Node
                ElseIf s = "RibbonX14" Then
                    tRibbonX14Node = New TreeNode(alXmlParts.Item(i).ToString, Me._imgs.Images.IndexOfKey("customui"), Me._imgs.Images.IndexOfKey("customui"))
                    tRibbonX14Node.Tag = XMLParts.RibbonX14
                    partNode = tRibbonX14Node
                End If
                customUIPartsNode.Nodes.Add(partNode)
            Next
        End If

        parentNode.Nodes.Add(customUIPartsNode)


        ' CustomUI images are grouped into a RibbonX12 or RibbonX14 subfolder by PartType; any
        ' PartType other than RibbonX12 lands under RibbonX14. These images go only into the tree,
        ' never into the list.
        Dim alImages As List(Of ImageContainer) = Me._Package.Images.FromDocument.GetCustomUIImages
        customUIImagesNode = New TreeNode("CustomUI Images", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))
        ribbonX12Node = New TreeNode("RibbonX12", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))
        ribbonX14Node = New TreeNode("RibbonX14", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))

        Dim tcNode As TreeNode = Nothing
        For Each ic As ImageContainer In alImages
            ' CustomUI image nodes show the RelationshipID unchanged. That text is what the part's
            ' RemoveImage and the document's RenameImage receive when these nodes are removed or
            ' renamed.
            tcNode = New TreeNode(ic.RelationshipID, Me._imgs.Images.IndexOfKey("picture"), Me._imgs.Images.IndexOfKey("picture"))
            tcNode.Tag = ic

            If ic.PartType = XMLParts.RibbonX12 Then
                ribbonX12Node.Nodes.Add(tcNode)
            Else
                ribbonX14Node.Nodes.Add(tcNode)
            End If
        Next

        ' A subfolder is attached only if it received at least one image. With no customUI images,
        ' the CustomUI Images folder stays empty.
        If ribbonX12Node.Nodes.Count > 0 Then customUIImagesNode.Nodes.Add(ribbonX12Node)
        If ribbonX14Node.Nodes.Count > 0 Then customUIImagesNode.Nodes.Add(ribbonX14Node)

        parentNode.Nodes.Add(customUIImagesNode)

        ' Imported images appear in the tree and in the list's first group, named by
        ' RelationshipID without its extension; for example, an ID of logo.png shows as logo. The
        ' full ID is the item's picture key.
        Dim alImportedImages As List(Of ImageContainer) = Me._Package.Images.FromDocument.GetImportedImages
        importedImagesNode = New TreeNode("Imported Images", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))

        Dim tiNode As TreeNode = Nothing
        For Each ic As ImageContainer In alImportedImages
            tiNode = New TreeNode(IO.Path.GetFileNameWithoutExtension(ic.RelationshipID), Me._imgs.Images.IndexOfKey("picture"), Me._imgs.Images.IndexOfKey("picture"))
            tiNode.Tag = ic
            importedImagesNode.Nodes.Add(tiNode)

            ' The same picture goes into both image lists under the same key, so the item has a
            ' picture in every view mode.
            Me.lstImages.SmallImageList.Images.Add(ic.RelationshipID, ic.Image)
            Me.lstImages.LargeImageList.Images.Add(ic.RelationshipID, ic.Image)

            ' Subitems follow the column order set in _InitializeImages. The name comes first,
            ' then width x height in gray (for example 48 x 48), then the extension in gray
            ' italic.
            Dim li As New ListViewItem(IO.Path.GetFileNameWithoutExtension(ic.RelationshipID), ic.RelationshipID, Me.lstImages.Groups(0))
            With li.SubItems
                .Add(ic.Image.Size.Width & " x " & ic.Image.Size.Height, Color.Gray, li.BackColor, li.Font)
            End With
            li.SubItems.Add(ic.Extension, Color.Gray, li.BackColor, New Font(li.Font, FontStyle.Italic))
            ' The Tag carries the ImageContainer that the delete, export and context menu code
            ' read back.
            li.Tag = ic
            Me.lstImages.Items.Add(li)
        Next

        parentNode.Nodes.Add(importedImagesNode)

        ' Media images are built the same way as imported images but go into the list's second
        ' group.
        Dim alMediaImages As List(Of ImageContainer) = Me._Package.Images.FromDocument.GetMediaImages
        mediaImagesNode = New TreeNode("Media Images", Me._imgs.Images.IndexOfKey("folder"), Me._imgs.Images.IndexOfKey("folder"))

        Dim tmNode As TreeNode = Nothing
        For Each ic As ImageContainer In alMediaImages
            tmNode = New TreeNode(IO.Path.GetFileNameWithoutExtension(ic.RelationshipID), Me._imgs.Images.IndexOfKey("picture"), Me._imgs.Images.IndexOfKey("picture"))
            tmNode.Tag = ic
            mediaImagesNode.Nodes.Add(tmNode)

            Me.lstImages.SmallImageList.Images.Add(ic.RelationshipID, ic.Image)
            Me.lstImages.LargeImageList.Images.Add(ic.RelationshipID, ic.Image)

            Dim li As New ListViewItem(IO.Path.GetFileNameWithoutExtension(ic.RelationshipID), ic.RelationshipID, Me.lstImages.Groups(1))
            With li.SubItems
                .Add(ic.Image.Size.Width & " x " & ic.Image.Size.Height, Color.Gray, li.BackColor, li.Font)
            End With
            li.SubItems.Add(ic.Extension, Color.Gray, li.BackColor, New Font(li.Font, FontStyle.Italic))
            li.Tag = ic
            Me.lstImages.Items.Add(li)
        Next

        parentNode.Nodes.Add(mediaImagesNode)

        ' The root is attached last, so the finished tree is added to the control in one step.
        Me.tvOutline.Nodes.Add(parentNode)
        Me.tvOutline.ResumeLayout()
        Me.lstImages.ResumeLayout()

        ' Every folder is expanded, then the root is scrolled into view. Nodes(0) exists here
        ' because the root was just added.
        Me.tvOutline.ExpandAll()
        Me.tvOutline.Nodes(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Sets only the first three column captions, taking them from resources.
    ''' </summary>
    Private Sub _InitializeImages()
        Me.lstImages.Columns(0).Text = My.Resources.frmDocumentImages_Header_Name
        Me.lstImages.Columns(1).Text = My.Resources.frmDocumentImages_Header_Size
        Me.lstImages.Columns(2).Text = My.Resources.frmDocumentImages_Header_Extension
    End Sub

    ''' <summary>
    ''' Maps the package's DocumentType to the icon index used by the root node.
    ''' </summary>
    Private Function _DocTypeIndex() As Integer
        Select Case Me._Package.DocumentType
            Case DocumentTypes.Excel
                Return Me._imgs.Images.IndexOfKey("excel")
            Case DocumentTypes.Word
                Return Me._imgs.Images.IndexOfKey("word")
            Case DocumentTypes.PowerPoint
                Return Me._imgs.Images.IndexOfKey("powerpoint")
        End Select
    End Function

#Region "Navigation Controls"

    ''
    ' on mouse click in treeview if part node, launch editor for part
    ''
    Private Sub tvOutline_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvOutline.MouseDoubleClick
        ' Only a left double click counts. The parent-caption test below skips the root and all
        ' folder and image nodes, so only part nodes under CustomUI Parts open an editor.
        If (e.Button = Windows.Forms.MouseButtons.Left And e.Clicks = 2) Then
            'possibly launching editor
            Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode

            If selectedNode Is Nothing Then Return

            If selectedNode.Parent Is Nothing Then Return

            ' IsDefined matches the text exactly, so only a declared XMLParts name such as
            ' RibbonX12 passes. Parse then turns the text back into the value handed to the
            ' parent's OpenPart.
            If selectedNode.Parent.Text = "CustomUI Parts" AndAlso [Enum].IsDefined(GetType(XMLParts), Me.tvOutline.SelectedNode.Text) Then
                Dim customUI As XMLParts = CType([Enum].Parse(GetType(XMLParts), selectedNode.Text, True), XMLParts)
                Me._ParentForm.OpenPart(customUI)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The two view buttons bring one control in front of the other and change which toolbar
    ''' buttons show.
    ''' </summary>
    Private Sub tsiViewFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewFiles.Click
        Me.tvOutline.BringToFront()
        Me.lstImages.SendToBack()
        Me._ToolStripItemVisibility(True)
    End Sub

    Private Sub tsiViewImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewImages.Click
        Me.tvOutline.SendToBack()
        Me.lstImages.BringToFront()
        Me._ToolStripItemVisibility(False)
    End Sub

    ''' <summary>
    ''' True selects the file tree, where only Add CustomUI shows. False selects the image list,
    ''' where the add, delete, export and view-as buttons show and Add CustomUI hides. The two view
    ''' buttons are always checked opposite each other.
    ''' </summary>
    Private Sub _ToolStripItemVisibility(ByVal IsVisible As Boolean)
        Me.tsiViewFiles.Checked = IsVisible
        Me.tsiViewImages.Checked = Not IsVisible
        Me.tsiAddCustomUI.Visible = IsVisible
        Me.tsiAddImages.Visible = Not IsVisible
        Me.tsiDeleteImages.Visible = Not IsVisible
        Me.tsiExportImages.Visible = Not IsVisible
        Me.tsiViewImagesAs.Visible = Not IsVisible
    End Sub

#End Region

#Region "CustomUI"

    ''' <summary>
    ''' Also wired to the tree menu. A False result from CreatePart is reported as the part already
    ''' existing. On success the tab is updated and the tree rebuilt, so the new part node appears.
    ''' </summary>
    Private Sub tsiAdd2007CustomUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAdd2007CustomUI.Click, cmiAdd2007CustomUI.Click
        If Me._Package.CreatePart(Part.CustomUIParts.RibbonX12) Then
            Me._IsModified()
            Me.LoadExplorer()
        Else
            MessageBox.Show("The selected customUI Part already exists.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Same as the RibbonX12 handler, for the RibbonX14 part.
    ''' </summary>
    Private Sub Add2010CustomUIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add2010CustomUIToolStripMenuItem.Click, cmiAdd2010CustomUI.Click
        If Me._Package.CreatePart(Part.CustomUIParts.RibbonX14) Then
            Me._IsModified()
            Me.LoadExplorer()
        Else
            MessageBox.Show("The selected customUI Part already exists.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#Region "Save State"

    ''
    ' on document modifed, change tab text to indicate unsaved information.
    ''
    Private Sub _IsModified(ByVal ForceModify As Boolean)
        ' Always marks the document as changed. The tab text becomes the file name plus an
        ' asterisk (for example Book1.xlsm*) and the package's IsDirty is set to True. It works on
        ' the parent form's package, the same one LoadExplorer copies into _Package.
        Me._ParentForm.TabText = IO.Path.GetFileName(Me._ParentForm.Package.FileName) & "*"
        Me._ParentForm.Package.IsDirty = True
    End Sub

    ''' <summary>
    ''' Unlike the overload with an argument, this changes nothing unless IsDirty is already True;
    ''' it then only refreshes the asterisk. If no parent form was stored, it first takes the
    ''' containing form as one.
    ''' </summary>
    Private Sub _IsModified()
        If Me._ParentForm Is Nothing Then Me._ParentForm = CType(Me.ParentForm, frmDocumentParent)
        If Me._ParentForm.Package.IsDirty Then
            Me._ParentForm.TabText = IO.Path.GetFileName(Me._ParentForm.Package.FileName) & "*"
            Me._ParentForm.Package.IsDirty = True
        End If
    End Sub

#End Region

#Region "Images"

    ''' <summary>
    ''' Shared by the toolbar, the list menu and the tree menu. The dialog may return several files.
    ''' Only when all of them are added is the tab marked, the views rebuilt and the parent told to
    ''' reload its images.
    ''' </summary>
    Private Sub tsiAddImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAddImages.Click, cmiAddImages.Click, cmiAddImagesTreeView.Click
        Dim dc As New Dialogs
        Dim dialog As OpenFileDialog = dc.OpenDialog

        ' frmMain, the application's main form, is the dialog owner here.
        If dialog.ShowDialog(frmMain) = DialogResult.OK Then
            If Me._InsertImages(dialog.FileNames) Then
                Me._IsModified(True)
                Me.LoadExplorer()
                Me._ParentForm.LoadImages()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds each path in order through the document's image store. It stops at the first rejection
    ''' and returns False; images added before that one are not taken back here.
    ''' </summary>
    Private Function _InsertImages(ByVal strFiles() As String) As Boolean
        Dim strfile As String
        For Each strfile In strFiles
            If Not Me._Package.Images.FromDocument.AddImage(strfile) Then Return False
        Next

        Return True
    End Function

    Private Sub tsiDeleteImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDeleteImages.Click, cmiDeleteImages.Click
        ' With nothing selected, no prompt appears.
        If Me.lstImages.SelectedItems.Count = 0 Then Return

        If MessageBox.Show(My.Resources.frmDocumentImages_DeleteMsg1 & vbNewLine & vbNewLine & _
        My.Resources.frmDocumentImages_DeleteMsg2 & vbNewLine & vbNewLine & "NOTE: Any images assigned to customUIs will also be removed.", _
        My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Removes each selected item by its FullPath, in selection order. The first failure
            ' ends the handler before the refresh.
            For Each li As ListViewItem In Me.lstImages.SelectedItems
                'delete image here
                If Not Me._Package.Images.FromDocument.RemoveImage(CType(li.Tag, ImageContainer).FullPath) Then Return
            Next

            Me._IsModified(True)
            Me.LoadExplorer()
            Me._ParentForm.LoadImages()
        End If
    End Sub

    ''' <summary>
    ''' The tree menu enables this item only for nodes under Imported Images (see
    ''' cmTreeView_Opening). The caption checks below are a further guard against folder nodes.
    ''' </summary>
    Private Sub cmiDeleteImagesTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiDeleteImagesTreeView.Click
        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
        If selectedNode Is Nothing Then Return
        If selectedNode.Parent Is Nothing Then Return

        Select Case selectedNode.Text
            Case "CustomUI Parts"
                Return
            Case "CustomUI Images"
                Return
            Case "Media Images"
                Return
            Case Else
                If MessageBox.Show(My.Resources.frmDocumentImages_DeleteMsg1 & vbNewLine & vbNewLine & _
    My.Resources.frmDocumentImages_DeleteMsg2 & vbNewLine & vbNewLine & "NOTE: Any images assigned to customUIs will also be removed.", _
    My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    'delete image here
                    If Not Me._Package.Images.FromDocument.RemoveImage(CType(selectedNode.Tag, ImageContainer).FullPath) Then Return

                    ' After a successful removal by the node's FullPath, the views and the
                    ' parent's images are reloaded.
                    Me._IsModified(True)
                    Me.LoadExplorer()
                    Me._ParentForm.LoadImages()

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Exports only the first selected item, even when several are selected.
    ''' </summary>
    Private Sub tsiExportImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiExportImages.Click, cmiExportImages.Click
        If Me.lstImages.SelectedItems.Count = 0 Then Return

        Dim li As ListViewItem = Me.lstImages.SelectedItems.Item(0)
        ' List items are imported or media images, and both are exported by RelationshipID.
        Me._ExportImage(CType(li.Tag, ImageContainer).RelationshipID, CType(li.Tag, ImageContainer).Extension, CType(li.Tag, ImageContainer).ImageType)
    End Sub

    ''' <summary>
    ''' Folder nodes are recognised by caption and ignored. For an image node, the parent's caption
    ''' decides which name is passed to the export.
    ''' </summary>
    Private Sub cmiExportImagesTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiExportImagesTreeView.Click
        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
        If selectedNode Is Nothing Then Return
        If selectedNode.Parent Is Nothing Then Return

        Select Case selectedNode.Text
            Case "CustomUI Parts"
                Return
            Case "CustomUI Images"
                Return
            Case "Media Images"
                Return
            Case "Imported Images"
                Return
            Case Else
                Dim pNodeTitle As String = selectedNode.Parent.Text
                If pNodeTitle = "Imported Images" OrElse pNodeTitle = "Media Images" Then
                    Me._ExportImage(CType(selectedNode.Tag, ImageContainer).RelationshipID, CType(selectedNode.Tag, ImageContainer).Extension, CType(selectedNode.Tag, ImageContainer).ImageType)
                Else
                    ' For images under a RibbonX folder the relationship ID need not match the
                    ' image's file name (after a rename it never does), so the file name in the
                    ' package is passed: the export finds the image by it.
                    Me._ExportImage(IO.Path.GetFileName(CType(selectedNode.Tag, ImageContainer).FullPath), CType(selectedNode.Tag, ImageContainer).Extension, CType(selectedNode.Tag, ImageContainer).ImageType)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Asks for a target file with the name and extension filter preset. It then exports through
    ''' the document's image store: ExportImage for ImageTypes.CustomUI, ExportMediaImage for any
    ''' other type. It returns False on cancel or a failed export; the callers here discard the
    ''' result.
    ''' </summary>
    Private Function _ExportImage(ByVal ImageName As String, ByVal ImageExtension As String, ByVal imageType As ImageTypes) As Boolean

        Dim mDialogs As New Dialogs
        mDialogs.DefaultText = ImageName
        mDialogs.SelectedFilter = ImageExtension
        Dim sDialog As SaveFileDialog = mDialogs.SaveDialog

        If sDialog.ShowDialog(frmMain) = DialogResult.OK Then
            If imageType = ImageTypes.CustomUI Then
                If Not Me._Package.Images.FromDocument.ExportImage(ImageName, sDialog.FileName) Then Return False
            Else
                If Not Me._Package.Images.FromDocument.ExportMediaImage(ImageName, sDialog.FileName) Then Return False
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Export needs a selection. Delete also needs one, and it stays disabled when the focused item
    ''' is a media image, matching the refusal in lstImages_KeyDown.
    ''' </summary>
    Private Sub cmListView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmListView.Opening
        Dim enabled As Boolean = True
        Dim focusedItem As ListViewItem = Nothing

        If Me.lstImages.SelectedItems.Count > 0 Then
            ' Only the focused item is tested for the media type, not every selected item.
            focusedItem = Me.lstImages.FocusedItem
        Else
            enabled = False
        End If

        Me.cmiExportImages.Enabled = enabled

        If Not focusedItem Is Nothing Then
            'check if media image, disable other options.
            If CType(focusedItem.Tag, ImageContainer).ImageType = ImageTypes.Media Then
                Me.cmiDeleteImages.Enabled = False
            Else
                Me.cmiDeleteImages.Enabled = enabled
            End If
        Else
            Me.cmiDeleteImages.Enabled = enabled
        End If
    End Sub

#End Region

#Region "Treeview"

    ''' <summary>
    ''' A right click selects the node under the pointer, so the context menu and its handlers,
    ''' which read SelectedNode, act on that node. Clicking empty space clears the selection, which
    ''' makes cmTreeView_Opening cancel the menu.
    ''' </summary>
    Private Sub tvOutline_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvOutline.MouseDown

        Try
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                Dim selectedNode As TreeNode
                Dim clickPoint As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
                selectedNode = tvOutline.GetNodeAt(clickPoint)

                If selectedNode Is Nothing Then
                    tvOutline.SelectedNode = Nothing
                ElseIf Not tvOutline.SelectedNode Is selectedNode Then

                    tvOutline.SelectedNode = selectedNode
                End If

                ' Repaints and processes pending messages so the new selection is drawn at once.
                Me.Refresh()
                System.Windows.Forms.Application.DoEvents()

            End If
        Catch ex As Exception
            ' Any error during the selection change is shown as a message instead of leaving the
            ' event.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''
    ' on opening tree view context menu, set appropriate menu items to enabled or disabled.
    ''
    Private Sub cmTreeView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmTreeView.Opening
        ' Every item starts disabled, and the node's position then enables a set. The root and
        ' part nodes offer adding the missing customUI parts, and part nodes also offer removal.
        ' The RibbonX folders offer adding images. Images under those folders offer removal from
        ' the part, rename, add and export. Imported images offer assignment to existing parts,
        ' add, delete and export. Media images offer only add and export.
        Me.cmiAddCustomUI.Enabled = False
        Me.cmiAdd2007CustomUI.Enabled = False
        Me.cmiAdd2010CustomUI.Enabled = False
        Me.cmiRemoveCustomUI.Enabled = False
        Me.cmiAssignImageToPart.Enabled = False
        Me.cmiAssignImageToRibbonX12.Enabled = False
        Me.cmiAssignImageToRibbonX14.Enabled = False
        Me.cmiRemoveImageFromPart.Enabled = False
        Me.cmiEditImageIDTreeView.Enabled = False
        Me.cmiAddImagesTreeView.Enabled = False
        Me.cmiDeleteImagesTreeView.Enabled = False
        Me.cmiExportImagesTreeView.Enabled = False

        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode

        If selectedNode Is Nothing Then
            ' When no node is selected, for example after a right click on empty space, the menu
            ' does not open at all.
            e.Cancel = True
            Return
        End If

        If selectedNode.Parent Is Nothing Then
            'parent node
            Me.cmiAddCustomUI.Enabled = True
            ' Part(...) is tested as whether that customUI part exists, so an add item is enabled
            ' only for a part the package lacks.
            If Me._Package.Part(Part.CustomUIParts.RibbonX12) = False Then
                Me.cmiAdd2007CustomUI.Enabled = True
            End If
            If Me._Package.Part(Part.CustomUIParts.RibbonX14) = False Then
                Me.cmiAdd2010CustomUI.Enabled = True
            End If
            Me.cmiAddImagesTreeView.Enabled = True
        Else
            Select Case selectedNode.Parent.Text
                Case "CustomUI Parts"
                    Me.cmiAddCustomUI.Enabled = True
                    'If customUI Part Exists disable add customUI
                    If Me._Package.Part(Part.CustomUIParts.RibbonX12) = False Then
                        Me.cmiAdd2007CustomUI.Enabled = True
                    End If
                    If Me._Package.Part(Part.CustomUIParts.RibbonX14) = False Then
                        Me.cmiAdd2010CustomUI.Enabled = True
                    End If
                    Me.cmiRemoveCustomUI.Enabled = True
                Case "CustomUI Images"
                    Select Case selectedNode.Text
                        Case "RibbonX12", "RibbonX14"
                            Me.cmiAddImagesTreeView.Enabled = True
                    End Select

                Case "RibbonX12", "RibbonX14"
                    Me.cmiRemoveImageFromPart.Enabled = True
                    Me.cmiEditImageIDTreeView.Enabled = True
                    Me.cmiAddImagesTreeView.Enabled = True
                    Me.cmiExportImagesTreeView.Enabled = True

                Case "Imported Images"
                    Me.cmiAssignImageToPart.Enabled = True
                    ' Assignment is offered only to parts that exist, with one item per part.
                    If Me._Package.Part(Part.CustomUIParts.RibbonX12) Then Me.cmiAssignImageToRibbonX12.Enabled = True
                    If Me._Package.Part(Part.CustomUIParts.RibbonX14) Then Me.cmiAssignImageToRibbonX14.Enabled = True
                    Me.cmiAddImagesTreeView.Enabled = True
                    Me.cmiDeleteImagesTreeView.Enabled = True
                    Me.cmiExportImagesTreeView.Enabled = True

                Case "Media Images"
                    Me.cmiAddImagesTreeView.Enabled = True
                    Me.cmiExportImagesTreeView.Enabled = True

                ' The remaining nodes are the four folders directly under the root, whose parent
                ' caption is the file name. They are told apart by their own caption.
                Case Else
                    Select Case selectedNode.Text
                        Case "CustomUI Parts"
                            Me.cmiAddCustomUI.Enabled = True
                            If Me._Package.Part(Part.CustomUIParts.RibbonX12) = False Then
                                Me.cmiAdd2007CustomUI.Enabled = True
                            End If
                            If Me._Package.Part(Part.CustomUIParts.RibbonX14) = False Then
                                Me.cmiAdd2010CustomUI.Enabled = True
                            End If
                            Me.cmiAddImagesTreeView.Enabled = True

                        Case "CustomUI Images"
                            Me.cmiAddImagesTreeView.Enabled = True

                        Case "Imported Images"
                            Me.cmiAddImagesTreeView.Enabled = True

                        Case "Media Images"
                            Me.cmiAddImagesTreeView.Enabled = True
                    End Select
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Keeps the context menu and the toolbar drop-down in step. All eight checks are cleared, the
    ''' list's View is set, then the matching pair is checked. A mode other than the four leaves
    ''' nothing checked.
    ''' </summary>
    Private Sub _SetListViewDisplay(ByVal viewMode As System.Windows.Forms.View)
        With Me
            .cmiViewTile.Checked = False
            .cmiViewIcons.Checked = False
            .cmiViewList.Checked = False
            .cmiViewDetails.Checked = False
            .tsiViewTiles.Checked = False
            .tsiViewIcons.Checked = False
            .tsiViewList.Checked = False
            .tsiViewDetail.Checked = False
        End With
        Me.lstImages.View = viewMode

        Select Case viewMode
            Case System.Windows.Forms.View.Tile
                cmiViewTile.Checked = True
                Me.tsiViewTiles.Checked = True
            Case System.Windows.Forms.View.LargeIcon
                cmiViewIcons.Checked = True
                Me.tsiViewIcons.Checked = True
            Case System.Windows.Forms.View.List
                cmiViewList.Checked = True
                Me.tsiViewList.Checked = True
            Case System.Windows.Forms.View.Details
                cmiViewDetails.Checked = True
                Me.tsiViewDetail.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Clicking the button part steps to the next mode: Tile, LargeIcon, List, Details, then back
    ''' to Tile. If none of the four is checked, the click does nothing.
    ''' </summary>
    Private Sub tsiViewImagesAs_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiViewImagesAs.ButtonClick
        If Me.tsiViewTiles.Checked Then
            Me._SetListViewDisplay(View.LargeIcon)
        ElseIf Me.tsiViewIcons.Checked Then
            Me._SetListViewDisplay(View.List)
        ElseIf Me.tsiViewList.Checked Then
            Me._SetListViewDisplay(View.Details)
        ElseIf Me.tsiViewDetail.Checked Then
            Me._SetListViewDisplay(View.Tile)
        End If
    End Sub

    Private Sub tsiViewTiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewTiles.Click, cmiViewTile.Click
        Me._SetListViewDisplay(View.Tile)
    End Sub

    Private Sub tsiViewIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewIcons.Click, cmiViewIcons.Click
        Me._SetListViewDisplay(View.LargeIcon)
    End Sub

    Private Sub tsiViewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewList.Click, cmiViewList.Click
        Me._SetListViewDisplay(View.List)
    End Sub

    Private Sub tsiViewDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewDetail.Click, cmiViewDetails.Click
        Me._SetListViewDisplay(View.Details)
    End Sub

    ''
    ' edit image ID from within listview
    ''
    Private Sub cmiEditImageID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Starts in-place editing of the focused item when something is selected;
        ' lstImages_AfterLabelEdit applies the new name.
        If Me.lstImages.SelectedItems.Count > 0 Then
            Me.lstImages.FocusedItem.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Applies a rename made in the list, ignoring cancelled or empty edits and a missing or
    ''' read-only package. RenameImage gets the item text (the RelationshipID without extension) as
    ''' the old name. After success the views are rebuilt, so a new item replaces the edited one.
    ''' </summary>
    Private Sub lstImages_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstImages.AfterLabelEdit
        If (e.CancelEdit = False) AndAlso e.Label IsNot Nothing AndAlso e.Label.Length <> 0 Then
            If Me._Package Is Nothing OrElse Me._Package.IsReadOnly = True Then 'not a valid package
                Return
            End If

            ' e.Item is the index of the edited item in the list that raised the event.
            Dim _li As ListViewItem = TryCast(sender, ListView).Items.Item(e.Item)

            If _li.Text <> e.Label Then

                'so we can edit the same label with diff casing
                Try
                    If Me._Package.Images.FromDocument.RenameImage(_li.Text, e.Label) Then
                        Me._IsModified(True)
                        Me.LoadExplorer()
                        Me._ParentForm.LoadImages()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    ' Cancelling after an exception restores the old label text.
                    e.CancelEdit = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Begins editing on any node except three folder captions. The tree menu enables this item
    ''' only for images under a RibbonX folder, and F2 in tvOutline_KeyDown reaches it the same way.
    ''' </summary>
    Private Sub cmiEditImageIDTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiEditImageIDTreeView.Click
        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
        If selectedNode Is Nothing Then Return

        Select Case selectedNode.Text
            Case "CustomUI Parts"
                Return
            Case "CustomUI Images"
                Return
            Case "Media Images"
                Return
            Case Else
                selectedNode.BeginEdit()
        End Select
    End Sub

    ''' <summary>
    ''' Tree version of the list rename. The node's current text, which for a customUI image is its
    ''' RelationshipID, is the old name. Success reloads the views; an exception is shown and
    ''' restores the label.
    ''' </summary>
    Private Sub tvOutline_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvOutline.AfterLabelEdit
        If (e.CancelEdit = False) AndAlso e.Label IsNot Nothing AndAlso e.Label.Length <> 0 Then
            If Me._Package Is Nothing OrElse Me._Package.IsReadOnly = True Then 'not a valid package
                Return
            End If

            If e.Node.Text <> e.Label Then

                'so we can edit the same label with diff casing
                Try
                    If Me._Package.Images.FromDocument.RenameImage(e.Node.Text, e.Label) Then
                        Me._IsModified(True)
                        Me.LoadExplorer()

                        Me._ParentForm.LoadImages()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    e.CancelEdit = True
                End Try
            End If
        End If
    End Sub

    Private Sub tsiProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiProperties.Click
        Using frmP As New frmProperties(Me._Package)
            ' The dialog's Text is used as a format string, so a {0} in it receives the package's
            ' file name.
            frmP.Text = String.Format(frmP.Text, IO.Path.GetFileName(Me._Package.FileName))
            frmP.ShowDialog(frmMain)
            ' After the dialog closes, the asterisk is refreshed only if the package is already
            ' dirty.
            Me._IsModified()
        End Using
    End Sub

    ''' <summary>
    ''' Removes the customUI part named by the selected node after confirmation. It then rebuilds
    ''' the tree and asks the parent to close its part editor.
    ''' </summary>
    Private Sub cmiRemoveCustomUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiRemoveCustomUI.Click
        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode

        If selectedNode Is Nothing Then Return
        If selectedNode.Parent Is Nothing Then Return

        If selectedNode.Parent.Text = "CustomUI Parts" Then
            If MsgBox(My.Resources.idsRemovePartFromPackage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.ProductName) = MsgBoxResult.Yes Then
                Dim customUI As XMLParts = CType([Enum].Parse(GetType(XMLParts), selectedNode.Text, True), XMLParts)
                ' Converting XMLParts to Part.CustomUIParts keeps the numeric value, so both enums
                ' must give RibbonX12 and RibbonX14 the same numbers.
                Me._Package.RemovePart(CType(customUI, Part.CustomUIParts))
                Me._IsModified(True)
                Me.LoadExplorer()
                Me._ParentForm.ClosePart(False)
            End If
        End If

    End Sub

    Private Sub cmiRemoveImageFromPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiRemoveImageFromPart.Click
        ' The confirmation comes before the selection is checked, so answering Yes with no usable
        ' node does nothing.
        If MessageBox.Show(String.Concat("The selected image will be removed from this customUI." & vbNewLine & vbNewLine, My.Resources.frmDocumentImages_DeleteMsg2), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            'remove image from customUI
            Dim ocPart As Part
            Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
            If selectedNode Is Nothing Then Return
            If selectedNode.Parent Is Nothing Then Return

            ' The parent's caption, RibbonX12 or RibbonX14, names the part. This Parse is
            ' case-sensitive, unlike the one used for part nodes.
            ocPart = Me._Package.GetPart(CType(CInt([Enum].Parse(GetType(XMLParts), selectedNode.Parent.Text)), Part.CustomUIParts))
            ' The node text, the image's RelationshipID, picks the image within the part.
            If ocPart.RemoveImage(selectedNode.Text) Then
                Me._IsModified(True)
                Me._ParentForm.LoadImages()
                ' The reload goes through the parent form's Explorer rather than calling
                ' LoadExplorer on this instance.
                Me._ParentForm.Explorer.LoadExplorer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the selected imported image, by its FullPath, to the RibbonX12 part. The tree menu
    ''' offers this only when that part exists. On success the parent's images and the explorer are
    ''' reloaded.
    ''' </summary>
    Private Sub cmiAssignImageToRibbonX12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiAssignImageToRibbonX12.Click
        Dim ocPart As Part

        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
        If selectedNode Is Nothing Then Return
        If selectedNode.Parent Is Nothing Then Return

        ocPart = Me._Package.GetPart(Part.CustomUIParts.RibbonX12)
        Dim ic As Images.ImageContainer = CType(selectedNode.Tag, Images.ImageContainer)
        If ocPart.AddImage(ic.FullPath) Then
            Me._IsModified(True)
            Me._ParentForm.LoadImages()
            Me._ParentForm.Explorer.LoadExplorer()
        End If

    End Sub

    ''' <summary>
    ''' Same as the RibbonX12 handler, for the RibbonX14 part.
    ''' </summary>
    Private Sub cmiAssignImageToRibbonX14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmiAssignImageToRibbonX14.Click
        Dim ocPart As Part

        Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
        If selectedNode Is Nothing Then Return
        If selectedNode.Parent Is Nothing Then Return

        ocPart = Me._Package.GetPart(Part.CustomUIParts.RibbonX14)
        Dim ic As Images.ImageContainer = CType(selectedNode.Tag, Images.ImageContainer)
        If ocPart.AddImage(ic.FullPath) Then
            Me._IsModified(True)
            Me._ParentForm.LoadImages()
            Me._ParentForm.Explorer.LoadExplorer()
        End If
    End Sub

#End Region

#Region "Drag Drop Images"

    ''' <summary>
    ''' Handles drops on both the list and the tree, checking each dropped path in order and adding
    ''' images to the document. The first non-image either opens as a new document window and joins
    ''' the recent list, or brings up a not-compatible message. Either way the handler returns
    ''' without the refresh below, and later files are skipped.
    ''' </summary>
    Private Sub lstImages_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstImages.DragDrop, tvOutline.DragDrop
        If e.Data.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim sImage As String

            For Each sImage In files
                If _IsValidImage(sImage) Then
                    ' A failed add ends the drop without a refresh.
                    If Me._Package.Images.FromDocument.AddImage(sImage) = False Then Return
                Else
                    'check if its a valid document if so open doc rather than insert image
                    If _IsValidDocument(sImage) Then
                        Dim ofrmD As New frmDocumentParent(sImage)
                        ofrmD.Show(frmMain.dckPanel)
                        frmMain.AddToRecent(sImage)
                        Return
                    End If
                    MessageBox.Show(String.Concat("The file you are attempting to import or open is not compatible with ", My.Application.Info.ProductName, "."), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
            Next

            ' Reached only when every dropped file was an image the document accepted.
            Me._IsModified(True)
            Me.LoadExplorer()
            Me._ParentForm.LoadImages()
        End If
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect. Anything else keeps the default effect of none and
    ''' cannot be dropped.
    ''' </summary>
    Private Sub lstImages_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstImages.DragEnter, tvOutline.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

#End Region

#Region "Keyboard Shortcuts"

    ''' <summary>
    ''' Keyboard version of the tree menus, chosen by the selected node's parent caption. On a part
    ''' node, Enter opens the part and Delete removes it. On an image under a RibbonX folder, Delete
    ''' removes it from that part and F2 renames it. On an imported image, Delete removes it from
    ''' the document. Other nodes ignore these keys.
    ''' </summary>
    Private Sub tvOutline_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvOutline.KeyDown
        If Me.tvOutline.SelectedNode Is Nothing Then Return

        If Me.tvOutline.SelectedNode.IsSelected Then
            Dim selectedNode As TreeNode = Me.tvOutline.SelectedNode
            If selectedNode.Parent Is Nothing Then Return

            Select Case selectedNode.Parent.Text
                Case "CustomUI Parts"
                    Select Case (e.KeyCode)
                        Case Keys.Enter
                            ' Same IsDefined guard as the double click, so only texts that are
                            ' XMLParts names open an editor.
                            If [Enum].IsDefined(GetType(XMLParts), Me.tvOutline.SelectedNode.Text) Then
                                Dim customUI As XMLParts = CType([Enum].Parse(GetType(XMLParts), selectedNode.Text, True), XMLParts)
                                Me._ParentForm.OpenPart(customUI)
                            End If
                        Case Keys.Delete
                            If MsgBox(My.Resources.idsRemovePartFromPackage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.ProductName) = MsgBoxResult.Yes Then
                                Dim customUI As XMLParts = CType([Enum].Parse(GetType(XMLParts), selectedNode.Text, True), XMLParts)
                                Me._Package.RemovePart(CType(customUI, Part.CustomUIParts))
                                Me._IsModified(True)
                                Me.LoadExplorer()
                                Me._ParentForm.ClosePart(False)
                            End If
                    End Select

                Case "RibbonX12", "RibbonX14" 'imported folder images
                    Select Case (e.KeyCode)
                        Case Keys.Delete
                            If MessageBox.Show(String.Concat("The selected image will be removed from this customUI." & vbNewLine & vbNewLine, My.Resources.frmDocumentImages_DeleteMsg2), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                'remove image from customUI
                                If selectedNode Is Nothing Then Return
                                If selectedNode.Parent Is Nothing Then Return

                                ' Same caption-to-part conversion as cmiRemoveImageFromPart_Click,
                                ' with the node text as the image to remove.
                                Dim ocPart As Part = Me._Package.GetPart(CType(CInt([Enum].Parse(GetType(XMLParts), selectedNode.Parent.Text)), Part.CustomUIParts))

                                If ocPart.RemoveImage(selectedNode.Text) Then
                                    Me._IsModified(True)
                                    Me._ParentForm.LoadImages()
                                    Me._ParentForm.Explorer.LoadExplorer()
                                End If
                            End If
                        Case Keys.F2
                            selectedNode.BeginEdit()
                    End Select

                Case "Imported Images"
                    Select Case (e.KeyCode)
                        Case Keys.Delete
                            If MessageBox.Show(String.Concat(My.Resources.frmDocumentImages_DeleteMsg1 & vbNewLine & vbNewLine, _
                             My.Resources.frmDocumentImages_DeleteMsg2 & vbNewLine & vbNewLine & "NOTE: Any images assigned to customUIs will also be removed."), _
                             My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                'delete image here
                                If Not Me._Package.Images.FromDocument.RemoveImage(CType(selectedNode.Tag, Images.ImageContainer).FullPath) Then Return

                                Me._IsModified(True)
                                Me.LoadExplorer()
                                Me._ParentForm.LoadImages()
                            End If
                    End Select
            End Select
        End If
    End Sub

    ''
    ' keys for images in the list view
    ''
    Private Sub lstImages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstImages.KeyDown
        ' Delete and F2 act only when the focused item is a CustomUI image. On any other image
        ' type, Delete shows the message below instead. Delete removes all selected items, not
        ' just the focused one.
        If Me.lstImages.SelectedItems.Count > 0 AndAlso Me.lstImages.FocusedItem.Selected Then
            Dim ic As ImageContainer = CType(Me.lstImages.FocusedItem.Tag, Images.ImageContainer)
            If ic.ImageType = ImageTypes.CustomUI Then
                Select Case e.KeyCode

                    Case Keys.Delete
                        If MessageBox.Show(String.Concat(My.Resources.frmDocumentImages_DeleteMsg1 & vbNewLine & vbNewLine, My.Resources.frmDocumentImages_DeleteMsg2) & vbNewLine & vbNewLine & "NOTE: Any images assigned to customUIs will also be removed.", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Each removal goes by FullPath. A failure stops the loop before the
                            ' refresh, and earlier removals stay in place.
                            For Each li As ListViewItem In Me.lstImages.SelectedItems
                                'delete image here
                                If Me._Package.Images.FromDocument.RemoveImage(CType(li.Tag, ImageContainer).FullPath) = False Then Return
                            Next

                            Me._IsModified(True)
                            Me.LoadExplorer()
                            Me._ParentForm.LoadImages()
                        End If

                    Case Keys.F2
                        Me.lstImages.FocusedItem.BeginEdit()
                End Select
            ElseIf e.KeyCode = Keys.Delete Then
                MessageBox.Show(String.Concat("Media images cannot be deleted through ", My.Application.Info.ProductName, ". They can only be deleted from inside the Office application."), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub
#End Region

End Class
