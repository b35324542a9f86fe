''' <summary>
''' The document explorer (J10, J11, J19), on a new file and on one saved by another tool.
''' </summary>
Public Class ExplorerTests

    ''' <summary>
    ''' A document saved by another tool, laid out as Office does: the RibbonX12 part behind the
    ''' package relationship, its image "smile" in customUI/images and a media image of the main part.
    ''' </summary>
    Friend Shared Function OfficeFile() As String
        ' Parts and relationships are added straight through System.IO.Packaging rather than the
        ' editor's Document class, so the file holds exactly the layout this method writes and not
        ' what the library would write.
        Dim file As String = DocumentTests.NewFile("docm")
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.ReadWrite)
            Dim ui As PackagePart = pkg.CreatePart(New Uri("/customUI/customUI.xml", UriKind.Relative), "application/xml")
            Using w As New StreamWriter(ui.GetStream(FileMode.Create, FileAccess.Write))
                w.Write("<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui""/>")
            End Using
            ' The relationship is created on the package itself, not on a part, with the fixed id
            ' "R1" and a target relative to the package root.
            pkg.CreateRelationship(New Uri("customUI/customUI.xml", UriKind.Relative), TargetMode.Internal, DocumentTests.RibbonX12Type, "R1")
            ' Each row holds part name, source part, relative target and relationship id. The
            ' second row hangs off /word/document.xml, which must already exist in the new file,
            ' since GetPart throws for a missing part.
            For Each img As String() In {New String() {"/customUI/images/smile.png", "/customUI/customUI.xml", "images/smile.png", "smile"},
                                         New String() {"/word/media/image1.png", "/word/document.xml", "media/image1.png", "rId90"}}
                Using s As Stream = pkg.CreatePart(New Uri(img(0), UriKind.Relative), "image/png").GetStream(FileMode.Create, FileAccess.Write)
                    ' Every image here is a blank 16 by 16 PNG written straight into the part
                    ' stream; the export tests later tell these apart from 32 pixel imports by
                    ' width alone.
                    Call New Bitmap(16, 16).Save(s, Imaging.ImageFormat.Png)
                End Using
                ' The target is resolved against the source part, so "images/smile.png" from
                ' /customUI/customUI.xml names the /customUI/images/smile.png part created just
                ' above.
                pkg.GetPart(New Uri(img(1), UriKind.Relative)).CreateRelationship(New Uri(img(2), UriKind.Relative), TargetMode.Internal, DocumentTests.ImageType, img(3))
            Next
        End Using
        ' The package is disposed before the path is returned, so the file on disk already holds
        ' every part and relationship written above.
        Return file
    End Function

    ''' <summary>
    ''' The office file, or a new file made by the library as File > New does.
    ''' </summary>
    Friend Shared Function File(office As Boolean) As String
        Return If(office, OfficeFile(), DocumentTests.NewFile("docm"))
    End Function

    ''' <summary>
    ''' A PNG file of this name and size, alone in a new folder.
    ''' </summary>
    Friend Shared Function Png(name As String, Optional size As Integer = 16) As String
        ' Each call makes its own GUID-named folder, so two images of the same name in one test
        ' never collide; the name without ".png" is the id the tests then expect, such as "logo".
        Dim p As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, name & ".png")
        ' The bitmap is square; callers pass 32 where a later export must be told apart from the
        ' 16 pixel images by Width.
        Call New Bitmap(size, size).Save(p, Imaging.ImageFormat.Png)
        Return p
    End Function

    ''' <summary>
    ''' Opens the file in a document window of the main window, as File > Open does.
    ''' </summary>
    Friend Shared Function Open(file As String) As frmDocumentParent
        Dim wnd As New frmDocumentParent(file)
        ' The window is docked into the main form's dock panel and pumped before returning, so
        ' callers read the explorer after the show has been processed.
        wnd.Show(UI.MainForm().dckPanel)
        UI.Pump()
        Return wnd
    End Function

    ''' <summary>
    ''' The explorer tree below the root, as "Folder(child(grandchild) child) Folder()", the
    ''' children of each folder sorted.
    ''' </summary>
    Friend Shared Function Tree(wnd As frmDocumentParent) As String
        ' Nodes(0) is the root, whose text is the file name; only its children are dumped, so the
        ' file name never appears in the string.
        Return Dump(wnd.Explorer.tvOutline.Nodes(0).Nodes)
    End Function

    Private Shared Function Dump(nodes As TreeNodeCollection) As String
        ' Level 1 nodes, the folders, all get the key "" and the stable OrderBy keeps them in tree
        ' order, while deeper nodes sort by text. Folders always get parentheses, deeper nodes
        ' only when they have children: RibbonX12 holding smile under CustomUI Images gives
        ' "CustomUI Images(RibbonX12(smile))", and smile itself prints bare.
        Return String.Join(" ", nodes.Cast(Of TreeNode)().OrderBy(Function(n) If(n.Level > 1, n.Text, "")).Select(Function(n) n.Text & If(n.Level < 2 OrElse n.Nodes.Count > 0, "(" & Dump(n.Nodes) & ")", "")))
    End Function

    ''' <summary>
    ''' Selects the tree node at this path below the root (no path: the root).
    ''' </summary>
    Friend Shared Function Node(wnd As frmDocumentParent, ParamArray path() As String) As TreeNode
        Dim n As TreeNode = wnd.Explorer.tvOutline.Nodes(0)
        For Each s As String In path
            ' First throws when no child has exactly this text, so a missing node fails the test
            ' here; with duplicate texts the first match is taken.
            n = n.Nodes.Cast(Of TreeNode)().First(Function(c) c.Text = s)
        Next
        ' Selecting the node is what the later menu items and keys act on.
        wnd.Explorer.tvOutline.SelectedNode = n
        Return n
    End Function

    ''' <summary>
    ''' Right-clicks the node at this path and clicks the tree's context menu item, which must be
    ''' enabled for that node.
    ''' </summary>
    Friend Shared Sub Menu(wnd As frmDocumentParent, item As ToolStripMenuItem, ParamArray path() As String)
        Node(wnd, path)
        ' Showing the menu lets any opening handler set the items for the selected node before
        ' Enabled is checked; the item's text is the assertion message.
        wnd.Explorer.cmTreeView.Show(wnd.Explorer.tvOutline, Point.Empty)
        Assert.True(item.Enabled, item.Text)
        ' The menu is closed first, so the click runs with no menu left open.
        wnd.Explorer.cmTreeView.Close()
        item.PerformClick()
        UI.Pump(100)
    End Sub

    ''' <summary>
    ''' Raises a protected event of the control, as the control does on user input.
    ''' </summary>
    Friend Shared Sub Raise(c As Control, handler As String, e As EventArgs)
        ' GetMethod with NonPublic finds the protected On method inherited from Control, and
        ' Invoke dispatches to the control's override, so the control's own handling and its event
        ' subscribers both run. A name with no such method gives Nothing and a
        ' NullReferenceException.
        c.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
        UI.Pump(100)
    End Sub

    ''' <summary>
    ''' A key pressed on the control.
    ''' </summary>
    Friend Shared Sub Key(c As Control, k As Keys)
        ' The KeyEventArgs carries only the key given, with no modifiers unless they are combined
        ' into k.
        Raise(c, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ''' <summary>
    ''' Files dropped on the control from the file manager.
    ''' </summary>
    Friend Shared Sub Drop(c As Control, ParamArray files() As String)
        ' The DataObject holds the paths in the FileDrop format; key state and coordinates are
        ' zero, and both allowed effect and effect are Copy.
        Raise(c, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>
    ''' Both rows expect the four folders in tree order; only the office file fills them, with
    ''' RibbonX12, its smile image, smile again as an imported image, and image1 as a media image.
    ''' </summary>
    <Theory>
    <InlineData(False, "CustomUI Parts() CustomUI Images() Imported Images() Media Images()")>
    <InlineData(True, "CustomUI Parts(RibbonX12) CustomUI Images(RibbonX12(smile)) Imported Images(smile) Media Images(image1)")>
    Public Sub J10_Explorer_ShowsThePackage_ImageListViewsCycle_PropertiesMarkTheTab(office As Boolean, shown As String)
        Dim file As String = ExplorerTests.File(office)
        Dim wnd As frmDocumentParent = Open(file)
        Dim ex As frmExplorer = wnd.Explorer
        Assert.Equal(Path.GetFileName(file), ex.tvOutline.Nodes(0).Text)
        Assert.Equal(shown, Tree(wnd))
        ex.tsiViewImages.PerformClick()
        ' Child index 0 is the top of the z-order, so switching to images brings the list view in
        ' front of the tree.
        Assert.Equal(0, ex.Controls.GetChildIndex(ex.lstImages))
        ' The list keeps its own order, not sorted: smile before image1.
        Assert.Equal(If(office, "smile image1", ""), String.Join(" ", ex.lstImages.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text)))
        Dim views As New List(Of View)
        ' Tiles sets the start view; each button click of the split button then moves one step, so
        ' four clicks record Tile, LargeIcon, List, Details and land on Tile again.
        ex.tsiViewTiles.PerformClick()
        For i As Integer = 1 To 4
            views.Add(ex.lstImages.View)
            ex.tsiViewImagesAs.PerformButtonClick()
        Next
        Assert.Equal({View.Tile, View.LargeIcon, View.List, View.Details}, views.ToArray())
        Assert.Equal(View.Tile, ex.lstImages.View)
        ex.tsiViewFiles.PerformClick()
        Assert.Equal(0, ex.Controls.GetChildIndex(ex.tvOutline))

        Dim title As String = Nothing
        ' The answer is registered before the click that opens the dialog; it records the title,
        ' sets the "Subject" control in the table layout and confirms.
        UI.Answer(Sub(f)
                      title = f.Text
                      CType(f, frmProperties).tlpProperties.Controls("Subject").Text = "Ribbon"
                      UI.Click("OK")(f)
                  End Sub)
        ex.tsiProperties.PerformClick()
        Assert.Equal(Path.GetFileName(file) & " Properties", title)
        ' The trailing "*" on the tab shows the document changed after the properties were
        ' confirmed.
        Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
        Assert.True(wnd.Save())
        wnd.Close()
        ' The saved file is read with System.IO.Packaging alone, so the subject is checked in the
        ' core properties rather than through the editor.
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            Assert.Equal("Ribbon", pkg.PackageProperties.Subject)
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J11_AddParts_ExistingRefused_RemoveByMenuAndDeleteKey(office As Boolean)
        Dim file As String = ExplorerTests.File(office)
        Dim wnd As frmDocumentParent = Open(file)
        Dim ex As frmExplorer = wnd.Explorer
        ' The new file has no custom UI part, so RibbonX12 is added from the tool bar first; the
        ' office file has one already. Both then add RibbonX14 from the root's context menu.
        If Not office Then ex.tsiAdd2007CustomUI.PerformClick()
        Menu(wnd, ex.cmiAdd2010CustomUI)
        Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
        ' refused is set only if a dialog comes up when the existing 2007 part is added again.
        Dim refused As Boolean
        UI.Answer(Sub(f)
                      refused = True
                      UI.Click("OK")(f)
                  End Sub)
        ex.tsiAdd2007CustomUI.PerformClick()
        Assert.True(refused)
        ' On a part node, neither add item is enabled.
        Node(wnd, "CustomUI Parts", "RibbonX12")
        ex.cmTreeView.Show(ex.tvOutline, Point.Empty)
        Assert.False(ex.cmiAdd2007CustomUI.Enabled OrElse ex.cmiAdd2010CustomUI.Enabled)
        ex.cmTreeView.Close()
        ' StartsWith is used because the image folders after CustomUI Parts differ between the two
        ' rows.
        Assert.StartsWith("CustomUI Parts(RibbonX12 RibbonX14)", Tree(wnd))

        ' The part is open in the editor, so removing it must deal with the editor window too.
        wnd.OpenPart(XMLParts.RibbonX14)
        ' Answering No keeps the part, as the unchanged tree shows.
        UI.Answer(UI.Click("No"))
        Menu(wnd, ex.cmiRemoveCustomUI, "CustomUI Parts", "RibbonX14")
        Assert.StartsWith("CustomUI Parts(RibbonX12 RibbonX14)", Tree(wnd))
        UI.Answer(UI.Click("Yes"))
        Menu(wnd, ex.cmiRemoveCustomUI, "CustomUI Parts", "RibbonX14")
        ' Once removed, the part's editor window is either disposed or hidden.
        Assert.True(wnd.EditorWindow.IsDisposed OrElse Not wnd.EditorWindow.Visible)
        Node(wnd, "CustomUI Parts", "RibbonX12")
        UI.Answer(UI.Click("Yes"))
        ' The Delete key on the selected node removes a part in the same way as the menu item,
        ' after the same Yes answer.
        Key(ex.tvOutline, Keys.Delete)
        ' CustomUI Images is empty in both rows, so in the office file smile has gone along with
        ' RibbonX12.
        Assert.StartsWith("CustomUI Parts() CustomUI Images()", Tree(wnd))
        Assert.True(wnd.Save())
        wnd.Close()
        Using doc As New Document(file)
            ' Opening the saved file with the Document class finds no custom UI part at all.
            Assert.Empty(doc.Parts)
        End Using
    End Sub

    <Fact>
    Public Sub J11_RemovePartWithImages_AddItAgain()
        Dim file As String = OfficeFile()
        Dim wnd As frmDocumentParent = Open(file)
        Dim ex As frmExplorer = wnd.Explorer
        UI.Answer(UI.Click("Yes"))
        Menu(wnd, ex.cmiRemoveCustomUI, "CustomUI Parts", "RibbonX12")
        ' The trailing space after "CustomUI Images()" proves the folder is empty, so the new
        ' RibbonX12 has none of the old part's images.
        Menu(wnd, ex.cmiAdd2007CustomUI)
        Assert.StartsWith("CustomUI Parts(RibbonX12) CustomUI Images() ", Tree(wnd))
        wnd.OpenPart(XMLParts.RibbonX12)
        Assert.Equal("", wnd.Editor.Text)
        Assert.True(wnd.Save())
        wnd.Close()
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            ' The part name is reused with an empty stream, and no relationships part is left for
            ' it, so the removed part's image relationship is gone from the file.
            Assert.Equal(0L, pkg.GetPart(New Uri("/customUI/customUI.xml", UriKind.Relative)).GetStream().Length)
            Assert.False(pkg.PartExists(New Uri("/customUI/_rels/customUI.xml.rels", UriKind.Relative)))
        End Using
    End Sub

    ''' <summary>
    ''' The ids listed on the editor's Images tab, sorted.
    ''' </summary>
    Friend Shared Function Items(wnd As frmDocumentParent) As String
        ' The ids are sorted, so the result does not depend on the list view's order.
        Return String.Join(" ", wnd.EditorWindow.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(i) i))
    End Function

    ''' <summary>
    ''' Width of the exported image file.
    ''' </summary>
    Friend Shared Function Width(file As String) As Integer
        ' Image.FromFile keeps the file locked until disposed; Using releases it so the tests can
        ' delete the file right after.
        Using img As Image = Image.FromFile(file)
            Return img.Width
        End Using
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J19_DocumentImages_AddDropAssignRenameExportUnassignDelete(office As Boolean)
        Dim file As String = ExplorerTests.File(office)
        ' RibbonX14 is created and saved through the Document class before the window opens, so
        ' there is a part to assign images to.
        Using doc As New Document(file)
            doc.CreatePart(Part.CustomUIParts.RibbonX14)
            doc.Save()
        End Using
        Dim wnd As frmDocumentParent = Open(file)
        Dim ex As frmExplorer = wnd.Explorer
        wnd.OpenPart(XMLParts.RibbonX14)
        ex.tsiViewImages.PerformClick()
        ' The file dialog gets a 32 pixel "logo", whose name becomes the imported image's id.
        UI.Answer(UI.FileName(Png("logo", 32)))
        ex.tsiAddImages.PerformClick()
        Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
        ' The dropped "drop" image is 16 pixels, the default size.
        Drop(ex.lstImages, Png("drop"))
        ' Assigning the imported logo adds it to RibbonX14, as the Images tab of the open part
        ' then shows.
        Menu(wnd, ex.cmiAssignImageToRibbonX14, "Imported Images", "logo")
        Assert.Equal("logo", Items(wnd))
        Dim logo As TreeNode = Node(wnd, "CustomUI Images", "RibbonX14", "logo")
        ' F2 starts label editing; the finished edit is then raised directly with "brand", as
        ' nothing is typed into the edit box.
        Key(ex.tvOutline, Keys.F2)
        Raise(ex.tvOutline, "OnAfterLabelEdit", New NodeLabelEditEventArgs(logo, "brand"))
        ' The double parenthesis puts brand as the only child of RibbonX14, the last part node
        ' under CustomUI Images; Items shows the id changed in the part as well.
        Assert.Contains("RibbonX14(brand))", Tree(wnd))
        Assert.Equal("brand", Items(wnd))
        If office Then Raise(ex.tvOutline, "OnAfterLabelEdit", New NodeLabelEditEventArgs(Node(wnd, "CustomUI Images", "RibbonX12", "smile"), "happy"))

        Dim out As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        UI.Answer(UI.FileName(out))
        Menu(wnd, ex.cmiExportImagesTreeView, "CustomUI Images", "RibbonX14", "brand")
        ' The tree export of brand writes the 32 pixel logo, telling it apart from the 16 pixel
        ' images.
        Assert.Equal(32, Width(out))
        IO.File.Delete(out)
        ex.lstImages.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "drop").Selected = True
        UI.Answer(UI.FileName(out))
        ex.tsiExportImages.PerformClick()
        ' Exporting the selected "drop" from the list writes the 16 pixel dropped image.
        Assert.Equal(16, Width(out))
        IO.File.Delete(out)
        If office Then
            UI.Answer(UI.FileName(out))
            ' Media images can be exported too; image1 is the 16 pixel image written by
            ' OfficeFile.
            Menu(wnd, ex.cmiExportImagesTreeView, "Media Images", "image1")
            Assert.Equal(16, Width(out))
        End If

        UI.Answer(UI.Click("Yes"))
        ' Removing brand from the part after Yes empties the Images tab of the open part.
        Menu(wnd, ex.cmiRemoveImageFromPart, "CustomUI Images", "RibbonX14", "brand")
        Assert.Equal("", Items(wnd))
        UI.Answer(UI.Click("Yes"))
        Menu(wnd, ex.cmiDeleteImagesTreeView, "Imported Images", "logo")
        If office Then
            Node(wnd, "Imported Images", "smile")
            UI.Answer(UI.Click("Yes"))
            ' In the office file the imported smile is deleted with the Delete key after the same
            ' Yes answer.
            Key(ex.tvOutline, Keys.Delete)
        End If
        ' Only the dropped image stays imported; the office file keeps its RibbonX12 part and its
        ' media image1.
        Dim expected As String = "CustomUI Parts(" & If(office, "RibbonX12 ", "") & "RibbonX14) CustomUI Images() Imported Images(drop) Media Images(" & If(office, "image1", "") & ")"
        Assert.Equal(expected, Tree(wnd))
        wnd.ClosePart(False)
        Assert.True(wnd.Save())
        wnd.Close()
        ' Reopening shows the same tree, so it is read back from the saved file and not kept in
        ' memory.
        wnd = Open(file)
        Assert.Equal(expected, Tree(wnd))
        wnd.Close()
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            ' Each package-level relationship must resolve to an existing part; the relationship
            ' id is the message when one does not.
            Assert.All(pkg.GetRelationships(), Sub(r) Assert.True(pkg.PartExists(PackUriHelper.ResolvePartUri(r.SourceUri, r.TargetUri)), r.Id))
        End Using
    End Sub

    <Fact>
    Public Sub J18_J19_Refused_NameInDocument_IdInPart_MediaDelete_DropOfOtherFile()
        Dim file As String = OfficeFile()
        Dim wnd As frmDocumentParent = Open(file)
        Dim ex As frmExplorer = wnd.Explorer
        wnd.OpenPart(XMLParts.RibbonX12)
        ' The tree is kept to show at the end that none of the refused actions changed the
        ' document.
        Dim shown As String = Tree(wnd)
        Dim messages As Integer
        ' ok counts every dialog it answers; the test expects exactly four.
        Dim ok As Action(Of Form) = Sub(f)
                                        messages += 1
                                        UI.Click("OK")(f)
                                    End Sub
        ex.tsiViewImages.PerformClick()
        ' The first handler answers the file dialog with a second "smile", an id the document
        ' already has; ok takes the message that refuses it.
        UI.Answer(UI.FileName(Png("smile")), ok)
        ex.tsiAddImages.PerformClick()
        Dim media As ListViewItem = ex.lstImages.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "image1")
        media.Selected = True
        media.Focused = True
        ' Moving on from a media image tells nothing; only Delete is refused.
        Dim unused As Timer = UI.Answer(ok)
        Key(ex.lstImages, Keys.Down)
        ' The returned Timer is stopped after the key, so this answer is not left pending for the
        ' next dialog.
        unused.Stop()
        UI.Answer(ok)
        ' Delete on the focused media image is refused with a message.
        Key(ex.lstImages, Keys.Delete)
        Dim text As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(text, "text")
        UI.Answer(ok)
        ' A text file dropped on the tree is refused with a message.
        Drop(ex.tvOutline, text)
        ' The dialog's list starts empty here, and checking CheckBox1 has to fill it, since item 0
        ' is selected right after; choosing that image is then refused with a message.
        UI.Answer(Sub(f)
                      Dim frm As frmEmbeddedImages = CType(f, frmEmbeddedImages)
                      Assert.Equal(0, frm.lstImages.Items.Count)
                      frm.CheckBox1.Checked = True
                      frm.lstImages.Items(0).Selected = True
                      UI.Click("Open")(f)
                  End Sub, ok)
        wnd.EditorWindow.tsiAddImageFromDocument.PerformClick()
        ' The four messages are the duplicate file, the media delete, the text drop and the image
        ' chosen from the document.
        Assert.Equal(4, messages)
        Assert.Equal("smile", Items(wnd))
        Assert.Equal(shown, Tree(wnd))
        ' Since every action was refused, the package is still not dirty.
        Assert.False(wnd.Package.IsDirty)
        wnd.Close()
    End Sub

End Class
