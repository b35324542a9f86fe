''' <summary>
''' The Toolbox docked in the main window: snippets and samples into the open part (J25).
''' </summary>
Public Class ToolboxTests

    ''' <summary>
    ''' A new file with this customUI part, shown in a document window with the part in the editor.
    ''' </summary>
    Friend Shared Function OpenPart(ByVal part As XMLParts) As frmDocumentParent
        ' The part is added through Document and saved to a new macro-enabled file before the
        ' editor opens it.
        Dim file As String = DocumentTests.NewFile("docm")
        Using doc As New Document(file)
            ' The cast maps the XMLParts value to CustomUIParts by its numeric value.
            doc.CreatePart(CType(part, Part.CustomUIParts))
            doc.Save()
        End Using
        Dim main As frmMain = UI.MainForm()
        ' The toolbox must be docked for the tests to reach its lists.
        If main.ToolboxWindow Is Nothing Then main.miViewToolbox.PerformClick()
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        wnd.OpenPart(part, False)
        Return wnd
    End Function

    ''' <summary>
    ''' Presses the mouse on an item's row as the second click of a double-click, then raises the
    ''' double-click itself, as the toolbox gets them from a user.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal tb As GDRSolutions.Controls.Toolbox, ByVal group As String, ByVal item As String)
        ' Each row is taken as the font height plus 8; every earlier group adds its items plus a
        ' caption row, and the 1 skips the target's caption. A first group of 3 items and item 2
        ' of the second group give row 4 + 1 + 2 = 7.
        Dim height As Integer = tb.Font.Height + 8
        Dim row As Integer = tb.Groups.TakeWhile(Function(g) g.Caption <> group).Sum(Function(g) g.Items.Count + 1) + 1
        row += tb.Groups.First(Function(g) g.Caption = group).Items.FindIndex(Function(i) i.Text = item)
        ' y is the middle of that row shifted by the scroll position, which is zero or negative,
        ' so it lands on the row even when the list is scrolled.
        Dim args As New MouseEventArgs(MouseButtons.Left, 2, 20, row * height + height \ 2 + tb.AutoScrollPosition.Y, 0)
        ' Both events carry the same arguments so they land on the same row.
        ExplorerTests.Raise(tb, "OnMouseDown", args)
        ExplorerTests.Raise(tb, "OnMouseDoubleClick", args)
    End Sub

    <Fact>
    Public Sub J25_Toolbox_InsertsSnippetWithTheCaretAtItsMark_LoadsA2010SampleAfterAsking()
        Dim wnd As frmDocumentParent = OpenPart(XMLParts.RibbonX14)
        Dim toolbox As frmToolbox = UI.MainForm().ToolboxWindow
        DoubleClick(toolbox.Toolbox1, "CustomUIs", "customUI (Office 2010)")
        Assert.StartsWith("<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui"">", wnd.Editor.Text)
        Assert.DoesNotContain("$caret$", wnd.Editor.Text)
        Assert.Equal(5, wnd.Editor.Lines.Current.Number)
        Assert.Equal("</group>", wnd.Editor.Lines(6).Text.Trim())
        Dim snippet As String = wnd.Editor.Text
        ' Loading a sample asks first; answering No must leave the snippet untouched.
        UI.Answer(UI.Click("No"))
        DoubleClick(toolbox.Toolbox3, "Office 2010", "Backstage")
        Assert.Equal(snippet, wnd.Editor.Text)
        UI.Answer(UI.Click("Yes"))
        DoubleClick(toolbox.Toolbox3, "Office 2010", "Backstage")
        ' Carriage returns are stripped so the check holds for either line ending in the sample.
        Assert.StartsWith("<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui"">" & vbLf & vbTab & "<backstage>", wnd.Editor.Text.Replace(vbCr, ""))
        ' Marked clean so that closing has no unsaved changes to ask about.
        wnd.Package.IsDirty = False
        wnd.Close()
    End Sub

    <Fact>
    Public Sub J25_2007Part_Refuses2010OnlyContainersControlsAndSamples_TakesIts2007Snippet()
        Dim wnd As frmDocumentParent = OpenPart(XMLParts.RibbonX12)
        Dim toolbox As frmToolbox = UI.MainForm().ToolboxWindow
        Dim refused As Integer = 0
        Dim ok As Action(Of Form) = Sub(f)
                                        refused += 1
                                        UI.Click("OK")(f)
                                    End Sub
        ' One answer for each of the four refusals expected; the counter shows that a message box
        ' came for every one.
        UI.Answer(ok, ok, ok, ok)
        DoubleClick(toolbox.Toolbox1, "Backstage (2010 Only)", "backstage")
        DoubleClick(toolbox.Toolbox1, "Context Menus (2010 Only)", "contextMenu")
        DoubleClick(toolbox.Toolbox2, "Backstage (2010 Only)", "button")
        DoubleClick(toolbox.Toolbox3, "Office 2010", "Custom Tab")
        Assert.Equal(4, refused)
        ' None of the refused items inserted anything.
        Assert.Equal("", wnd.Editor.Text)
        DoubleClick(toolbox.Toolbox1, "CustomUIs", "customUI (Office 2007)")
        Assert.StartsWith("<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui"">", wnd.Editor.Text)
        wnd.Package.IsDirty = False
        wnd.Close()
    End Sub

End Class
