''' <summary>
''' The editor's XML tab tool bar (J17) and its Images tab (J18), on a new file and on one saved
''' by another tool.
''' </summary>
Public Class ImageTests

    ''' <summary>
    ''' The smallest valid ribbon document; the tests extend it by replacing its single "/&gt;".
    ''' </summary>
    Private Const Ribbon As String = "<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui""/>"

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J17_ExportAndImportThePartXml(office As Boolean)
        Dim file As String = ExplorerTests.File(office)
        ' The new file gets a RibbonX12 holding the same text that OfficeFile writes, so both rows
        ' start from the same XML.
        If Not office Then
            Using doc As New Document(file)
                doc.CreatePart(Part.CustomUIParts.RibbonX12)
                doc.SavePart(Part.CustomUIParts.RibbonX12, Ribbon)
                doc.Save()
            End Using
        End If
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        wnd.OpenPart(XMLParts.RibbonX12)
        Dim out As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".customui")
        UI.Answer(UI.FileName(out))
        wnd.EditorWindow.tsiExportCustomUI.PerformClick()
        ' The export writes the part's text unchanged.
        Assert.Equal(Ribbon, IO.File.ReadAllText(out))
        ' The only "/>" closes the root element, so the replace adds a ribbon child inside it.
        Dim xml As String = Ribbon.Replace("/>", "><ribbon startFromScratch=""true""/></customUI>")
        IO.File.WriteAllText(out, xml)
        UI.Answer(UI.FileName(out))
        wnd.EditorWindow.tsiImportCustomUI.PerformClick()
        ' Importing replaces the editor text exactly and marks the tab dirty.
        Assert.Equal(xml, wnd.Editor.Text)
        Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
        Assert.True(wnd.Save())
        wnd.Close()
        Using doc As New Document(file)
            ' The saved part reads back exactly the imported XML.
            Assert.Equal(xml, doc.GetPart(Part.CustomUIParts.RibbonX12).ReadCustomUI())
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J18_PartImages_AddFromFileAndDocument_RenameExportRemove_Views_Drops(office As Boolean)
        Dim file As String = ExplorerTests.File(office)
        Using doc As New Document(file)
            doc.CreatePart(Part.CustomUIParts.RibbonX14)
            ' "green" is added to the document's own images, not to a part, so it can later be
            ' offered from the document.
            doc.Images.FromDocument.AddImage(ExplorerTests.Png("green"))
            doc.Save()
        End Using
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        wnd.OpenPart(XMLParts.RibbonX14)
        Dim ed As frmEditor = wnd.EditorWindow
        ed.TabControl1.SelectedTab = ed.tpImages
        UI.Answer(UI.FileName(ExplorerTests.Png("blue", 32)))
        ed.tsiAddImageFromFileSystem.PerformClick()
        ' The 32 pixel blue image from the file system is now the part's only image.
        Assert.Equal("blue", ExplorerTests.Items(wnd))
        Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
        Dim offered As String = Nothing
        ' The handler records the ids the dialog offers and picks green; the office file offers
        ' its smile too.
        UI.Answer(Sub(f)
                      Dim lst As ListView = CType(f, frmEmbeddedImages).lstImages
                      offered = String.Join(" ", lst.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                      lst.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "green").Selected = True
                      UI.Click("Open")(f)
                  End Sub)
        ed.tsiAddImageFromDocument.PerformClick()
        Assert.Equal(If(office, "smile green", "green"), offered)
        Assert.Equal("blue green", ExplorerTests.Items(wnd))

        ' Items(0) is still blue here; the label edit at index 0 renames the same ListViewItem in
        ' place.
        Dim blue As ListViewItem = ed.ListView1.Items(0)
        ExplorerTests.Raise(ed.ListView1, "OnAfterLabelEdit", New LabelEditEventArgs(0, "azure"))
        Assert.Equal("azure", blue.Text)
        ' The rename reaches the explorer tree under RibbonX14 as well.
        Assert.Contains("RibbonX14(azure green))", ExplorerTests.Tree(wnd))
        blue.Selected = True
        blue.Focused = True
        Dim out As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        UI.Answer(UI.FileName(out))
        ' The selected, focused azure exports as the 32 pixel file.
        ed.tsiExportImage.PerformClick()
        Assert.Equal(32, ExplorerTests.Width(out))

        Dim views As New List(Of View)
        ' The Images tab cycles its views through the same four steps as the explorer's list.
        ed.tsiViewTiles.PerformClick()
        For i As Integer = 1 To 4
            views.Add(ed.ListView1.View)
            ed.tsiViewImageAs.PerformButtonClick()
        Next
        Assert.Equal({View.Tile, View.LargeIcon, View.List, View.Details}, views.ToArray())
        Assert.Equal(View.Tile, ed.ListView1.View)

        UI.Answer(UI.Click("Yes"))
        ' Yes deletes the selected azure, leaving green.
        ed.tsiDeleteImage.PerformClick()
        Assert.Equal("green", ExplorerTests.Items(wnd))
        ExplorerTests.Drop(ed.ListView1, ExplorerTests.Png("red"))
        ' The second drop goes to the first TextBoxBase that UI.Controls finds for Scintilla1, so
        ' images dropped on the text editor are added to the part too.
        ExplorerTests.Drop(UI.Controls(ed.Scintilla1).OfType(Of TextBoxBase)().First(), ExplorerTests.Png("pink"))
        Assert.Equal("green pink red", ExplorerTests.Items(wnd))
        Assert.Contains("RibbonX14(green pink red))", ExplorerTests.Tree(wnd))
        wnd.ClosePart(False)
        Assert.True(wnd.Save())
        wnd.Close()
        Using doc As New Document(file)
            ' The saved part holds all three relationship ids, sorted here for the comparison.
            Assert.Equal("green pink red", String.Join(" ", doc.GetPart(Part.CustomUIParts.RibbonX14).GetImages().Select(Function(i) i.RelationshipID).OrderBy(Function(i) i)))
        End Using
    End Sub

    <Fact>
    Public Sub J18_RenameInImagesTab_EnterLeavesNoLineEndInTheId()
        Dim file As String = ExplorerTests.OfficeFile()
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        wnd.OpenPart(XMLParts.RibbonX12)
        Dim ed As frmEditor = wnd.EditorWindow
        ed.TabControl1.SelectedTab = ed.tpImages
        UI.Pump()
        Dim smile As ListViewItem = ed.ListView1.Items(0)
        smile.Selected = True
        smile.Focused = True
        ed.cmiEditImageID.PerformClick()
        ' Mono's edit box hands over the typed name with the line end that Enter leaves.
        Dim items As Object = Field(ed.ListView1, "item_control")
        Dim box As TextBox = CType(Field(items, "edit_text_box"), TextBox)
        ' Enter commits the text with its line end, and the id must come out without it.
        box.Text = "brand2" & vbLf
        ExplorerTests.Key(box, Keys.Enter)
        Assert.Equal("brand2", smile.Text)
        wnd.Editor.Text = Ribbon.Replace("/>", "><ribbon><tabs><tab id=""t1"" label=""T""><group id=""g1"" label=""G""><button id=""b1"" image=""brand2""/></group></tab></tabs></ribbon></customUI>")
        ' XML that refers to the image as "brand2" validates, so the stored id matches exactly.
        Assert.True(wnd.ValidateXML(False))
        Assert.True(wnd.Save())
        wnd.Close()
        Using doc As New Document(file)
            ' After saving, the part has a single image whose relationship id is "brand2".
            Assert.Equal("brand2", doc.GetPart(Part.CustomUIParts.RibbonX12).GetImages().Single().RelationshipID)
        End Using
    End Sub

    Private Shared Function Field(o As Object, name As String) As Object
        ' GetField with NonPublic looks only at fields declared on the object's own runtime type,
        ' not private ones of base types; an unknown name gives Nothing and a
        ' NullReferenceException.
        Return o.GetType().GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(o)
    End Function

End Class
