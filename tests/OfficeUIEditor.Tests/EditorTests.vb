''' <summary>
''' The part editor (J12, J15, J16, J20-J24), driven from the main window's menus and tool bar and
''' the editor's own, on a file made by File > New and on one saved by another tool.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' Opens the document's part in the editor as a user does: the new file first gets a 2010 part
    ''' from the explorer's menu; Enter on the part's node (the office file) or a double-click on it
    ''' (the new file) opens it. A body given becomes the editor's text, in Ribbon.
    ''' </summary>
    Private Shared Function Edit(office As Boolean, Optional body As String = Nothing) As frmDocumentParent
        ' The new file has no custom UI part until the explorer's menu adds the 2010 part. The
        ' office file already has a RibbonX12 part.
        Dim wnd As frmDocumentParent = ExplorerTests.Open(ExplorerTests.File(office))
        If Not office Then wnd.Explorer.Add2010CustomUIToolStripMenuItem.PerformClick()
        Dim node As TreeNode = ExplorerTests.Node(wnd, "CustomUI Parts", If(office, "RibbonX12", "RibbonX14"))
        If office Then
            ExplorerTests.Key(node.TreeView, Keys.Enter)
        Else
            ExplorerTests.Raise(node.TreeView, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        End If
        If body IsNot Nothing Then wnd.Editor.Text = Ribbon(office, body)
        ' Activating the window makes the main window's menu and tool bar commands act on this
        ' document.
        wnd.Activate()
        Return wnd
    End Function

    ''' <summary>
    ''' A ribbon of the part's namespace (RibbonX12 for the office file, else RibbonX14) with the
    ''' body as line 4 (index 3) of five.
    ''' </summary>
    Private Shared Function Ribbon(office As Boolean, body As String) As String
        Return "<customUI xmlns=""http://schemas.microsoft.com/office/" & If(office, "2006/01", "2009/07") & "/customui"" onLoad=""Loaded"">" & vbLf &
            "<ribbon><tabs><tab id=""t1"" label=""T"">" & vbLf & "<group id=""g1"" label=""G"">" & vbLf & body & vbLf & "</group></tab></tabs></ribbon></customUI>"
    End Function

    ''' <summary>
    ''' Closes the document window, answering No to the save question a change brings.
    ''' </summary>
    Private Shared Sub Close(wnd As frmDocumentParent)
        ' Only a changed document asks a question when it closes, so an answer is set only in that
        ' case.
        If wnd.Package.IsDirty Then UI.Answer(UI.Click("No"))
        wnd.Close()
        Assert.True(wnd.IsDisposed)
    End Sub

    ''' <summary>
    ''' An answer that keeps the text of the message box and clicks OK.
    ''' </summary>
    Private Shared Function Said(seen As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   ' The message text is read by reflection from the dialog's non-public
                   ' "msgbox_text" field before OK is clicked.
                   seen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                   UI.Click("OK")(f)
               End Sub
    End Function

    ''' <summary>
    ''' The selected text and its line (from 0), as "line:text".
    ''' </summary>
    Private Shared Function Selected(wnd As frmDocumentParent) As String
        Dim r As ScintillaNet.Range = wnd.Editor.Selection.Range
        ' StartingLine.Number counts from 0, so "3:button" is the editor's fourth line.
        Return r.StartingLine.Number & ":" & r.Text
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J12_EnterOrDoubleClickOnThePart_ShowsItsXmlInTheOptionsColours_WithAutocomplete(office As Boolean)
        Dim wnd As frmDocumentParent = Edit(office)
        ' The editor must show exactly the text read from the package part that is open.
        Assert.Equal(wnd.Package.GetPart(CType(wnd.ActivePart, Part.CustomUIParts)).ReadCustomUI(), wnd.Editor.Text)
        ' The office file's part is the 2007 one, while the part added to a new file is the 2010
        ' one.
        Assert.Equal(If(office, "2007 CustomUI", "2010 CustomUI"), wnd.EditorWindow.lblCustomUI.Text)
        Dim styler As New Options.File.Styler
        styler.Read()
        ' Each pair links an options syntax element to the editor style it colours. ARGB values
        ' are compared because Color equality also compares names.
        For Each s As String() In {New String() {"Tags", "HTML.TAG"}, New String() {"Attributes", "HTML.ATTRIBUTE"}, New String() {"Strings", "HTML.DOUBLESTRING"}, New String() {"Comments", "HTML.COMMENT"}}
            Dim st As Options.File.Styler.Style = styler.GetStyle(CType([Enum].Parse(GetType(Options.File.Styler.SyntaxElements), s(0)), Options.File.Styler.SyntaxElements))
            Assert.Equal(st.ForeColor.ToArgb(), wnd.Editor.Styles(s(1)).ForeColor.ToArgb())
        Next
        ' The autocomplete list is split on spaces, and its words keep their "?n" suffixes as
        ' listed.
        Dim words As String() = wnd.Editor.AutoComplete.ListString.Split(" "c)
        Assert.Contains("button?0", words)
        Assert.Contains("onAction?1", words)
        ' backstage must appear in the 2010 schema's list but not in the 2007 one.
        Assert.Equal(Not office, words.Contains("backstage?0"))
        Assert.Contains("<", wnd.Editor.AutoComplete.TriggerChars)
        ' Behind tabs, a token's characters stand a character's width apart, whether the new text is
        ' styled in place or, past 40 lines, anew.
        Dim box As RichTextBox = UI.Controls(wnd.Editor).OfType(Of RichTextBox)().Single()
        ' x gives a character's left edge in pixels.
        Dim x As Func(Of Integer, Integer) = Function(i) box.GetPositionFromCharIndex(i).X
        For Each count As Integer In {1, 41}
            wnd.Editor.Text = Ribbon(office, String.Join(vbLf, Enumerable.Repeat(vbTab & vbTab & vbTab & "<button id=""b1""/>", count)))
            Dim token As Integer = wnd.Editor.Text.LastIndexOf("<button")
            ' x(1) - x(0) is the width of one character. Index token + 8 is eight characters past
            ' the start of the last "<button", so the gap must be eight widths.
            Assert.Equal(8 * (x(1) - x(0)), x(token + 8) - x(token))
        Next
        Close(wnd)
    End Sub

    <Fact>
    Public Sub J15_Validate_ToolBarAndContextMenu_ValidMessageOrErrorsListed()
        ' Both schemas run in one test, each with a valid ribbon first and a misspelled one
        ' second.
        For Each office As Boolean In {False, True}
            Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1"" label=""B""/>")
            Dim seen As New List(Of String)
            UI.Answer(Said(seen))
            wnd.EditorWindow.tsiValidateCustomUI.PerformClick()
            wnd.Editor.Text = wnd.Editor.Text.Replace("<button", "<buttn")
            UI.Answer(Said(seen))
            wnd.EditorWindow.cmiValidateXML.PerformClick()
            Assert.Equal({OfficeUIEditor.My.Resources.idsValidXml, "Validation check found 1 errors."}, seen)
            ' The error is reported on line "4", which is counted from 1, and sub-item 2 holds
            ' that line.
            Assert.Equal("4", wnd.ValidationWindow.ListView1.Items(0).SubItems(2).Text)
            Close(wnd)
        Next
    End Sub

    <Fact>
    Public Sub J15_Validate_EachKindOfErrorListedAtItsLine_WithItsMarker()
        Dim wnd As frmDocumentParent = Edit(True)
        ' With markers on, every listed error also marks its line in the editor.
        wnd.EditorWindow.EditorOptions.ShowValidationMarkers = True
        Dim ns As String = "http://schemas.microsoft.com/office/2009/07/customui"
        ' The text, then each row expected as "line:start of its message" (of its fix, for parse errors).
        For Each c As String() In {
                New String() {Ribbon(True, "<button id=""b1"" image=""smile""/>")},
                New String() {Ribbon(True, "<buttn id=""b1""/>"), "4:The element 'group'"},
                New String() {Ribbon(True, "<button id=""b1"" colour=""red""/>"), "4:The 'colour' attribute"},
                New String() {Ribbon(True, "<button id=""b1""/><button id=""b1""/>"), "4:'b1' is already used"},
                New String() {Ribbon(True, "<button id=""b1"" image=""nosuch""/>"), "4:The customUI Image 'nosuch' is not assigned"},
                New String() {Ribbon(False, "<button id=""b1""/>"), "1:" & OfficeUIEditor.My.Resources.idsUnknownNamespace.Replace("|1", ns)},
                New String() {Ribbon(True, "<button id=""b1"">"), "4:The 'button' start tag"},
                New String() {Ribbon(True, "<button id=""b1"" label=1/>"), "4:'1' is an unexpected token"},
                New String() {Ribbon(True, "<button id=""b1""/>").Replace("</customUI>", ""), "5:Unexpected end of file"},
                New String() {Ribbon(True, "<button id=""b1"" x:y=""1"" xmlns:x=""urn:x""/>")}}
            wnd.Editor.Text = c(0)
            ' Mono's message for a foreign attribute quotes no plain name: invalid, with no row.
            Dim invalid As Boolean = c.Length > 1 OrElse c(0).Contains("urn:x")
            ' Only invalid text brings a message, so the OK answer is set just for those cases.
            If invalid Then UI.Answer(UI.Click("OK"))
            Assert.Equal(Not invalid, wnd.ValidateXML(False))
            ' The validation window does not exist until an error is shown, so a null window reads
            ' as no rows.
            Dim rows As ListViewItem() = If(wnd.ValidationWindow?.ListView1.Items.Cast(Of ListViewItem)().ToArray(), {})
            ' A row reads "line:message". When its message is the general invalid-XML text, the
            ' next column's text is used instead. Substring cuts each row to the expected text's
            ' length, so only its start is compared.
            Assert.Equal(c.Skip(1).ToArray(), rows.Select(Function(r, i) (r.SubItems(2).Text & ":" & If(r.SubItems(3).Text = OfficeUIEditor.My.Resources.idsInvalidXmL, r.SubItems(4).Text, r.SubItems(3).Text)).Substring(0, c(i + 1).Length)).ToArray())
            ' Rows count lines from 1 and the editor from 0, so 1 is subtracted. Every marked line
            ' must have a row, and every row a marked line.
            Assert.Equal(rows.Select(Function(r) CInt(r.SubItems(2).Text) - 1).ToArray(), wnd.Editor.Lines.Where(Function(l) (l.GetMarkerMask() And 4) <> 0).Select(Function(l) l.Number).ToArray())
        Next
        Close(wnd)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J16_GenerateCallbacks_StubsInTheCallbacksTab_SavedAsBasModule(office As Boolean)
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1"" onAction=""Go""/>")
        Dim ed As frmEditor = wnd.EditorWindow
        ed.tsiGenerateCallBacks.PerformClick()
        ' Generating the callbacks switches the editor to its tab at index 2.
        Assert.Equal(2, ed.TabControl1.SelectedIndex)
        ' The onLoad stub comes first, then b1's onAction stub. Each is a comment, a Sub, an End
        ' Sub and a blank line, split on LF here and joined with "|".
        Assert.Equal("'Callback for customUI onLoad|Sub Loaded(ribbon As IRibbonUI)|End Sub||'Callback for b1 onAction|Sub Go(control As IRibbonControl)|End Sub||",
                     String.Join("|", ed.Scintilla2.Text.Split(ControlChars.Lf)))
        ' A new folder under the temp folder keeps the name RibbonX.bas free for each run.
        Dim bas As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "RibbonX.bas")
        Directory.CreateDirectory(Path.GetDirectoryName(bas))
        UI.Answer(UI.FileName(bas))
        ed.tsiSaveCallBacksAs.PerformClick()
        ' The saved module is an Attribute VB_Name line, a platform new line, and then the stubs
        ' text unchanged. Here the name matches the file's base name.
        Assert.Equal("Attribute VB_Name = ""RibbonX""" & Environment.NewLine & ed.Scintilla2.Text, File.ReadAllText(bas))
        ' Invalid XML gets no stubs; XML naming no callback gets a message instead.
        Dim seen As New List(Of String)
        ' Removing "</group>" makes the XML invalid, and renaming Go to Stop means any new stubs
        ' would contain "Stop".
        wnd.Editor.Text = wnd.Editor.Text.Replace("Go", "Stop").Replace("</group>", "")
        UI.Answer(Said(seen))
        ed.tsiGenerateCallBacks.PerformClick()
        Assert.DoesNotContain("Stop", ed.Scintilla2.Text)
        ' Without onLoad or onAction, the valid ribbon names no callback.
        wnd.Editor.Text = Ribbon(office, "<button id=""b1""/>").Replace(" onLoad=""Loaded""", "")
        UI.Answer(Said(seen))
        ed.tsiGenerateCallBacks.PerformClick()
        ' The first message comes from validating the invalid text, the second from the ribbon
        ' that names no callback.
        Assert.Equal({"Validation check found 1 errors.", OfficeUIEditor.My.Resources.idsNoCallback}, seen)
        Close(wnd)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J20_Edit_FromMenusToolBarAndContextMenu(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1""/>")
        Dim ed As frmEditor = wnd.EditorWindow
        Dim t As String = wnd.Editor.Text
        ' Commenting out a whole-text selection wraps the entire part in one "<!--" and "-->". The
        ' steps below mix the main menu, the tool bar and the editor's context menu for each
        ' command.
        ed.cmiSelectAll.PerformClick()
        main.miCommentOut.PerformClick()
        Assert.Equal("<!--" & t & "-->", wnd.Editor.Text)
        main.miSelectAll.PerformClick()
        ed.cmiUncomment.PerformClick()
        Assert.Equal(t, wnd.Editor.Text)
        main.tsiUndo.PerformClick()
        Assert.Equal("<!--" & t & "-->", wnd.Editor.Text)
        ed.cmiRedo.PerformClick()
        Assert.Equal(t, wnd.Editor.Text)
        ' The button's line, cut and pasted over "<group".
        Dim line As String = "<button id=""b1""/>" & vbLf
        ' Find returns the matching range, and Select makes it the selection that Cut acts on.
        wnd.Editor.FindReplace.Find(line).Select()
        main.miCut.PerformClick()
        Assert.Equal(t.Replace(line, ""), wnd.Editor.Text)
        wnd.Editor.FindReplace.Find("<group").Select()
        ed.cmiPaste.PerformClick()
        Dim moved As String = t.Replace(line, "").Replace("<group", line)
        Assert.Equal(moved, wnd.Editor.Text)
        wnd.Editor.FindReplace.Find("<ribbon>").Select()
        ed.cmiCopy.PerformClick()
        ' Copy must put exactly the selected text on the system clipboard.
        Assert.Equal("<ribbon>", Clipboard.GetText())
        wnd.Editor.FindReplace.Find("<tabs>").Select()
        main.tsiPaste.PerformClick()
        ' Pasting over the selected "<tabs>" replaces it, so the text gets "<ribbon>" twice.
        moved = moved.Replace("<tabs>", "<ribbon>")
        Assert.Equal(moved, wnd.Editor.Text)
        wnd.Editor.FindReplace.Find("<tab ").Select()
        main.tsiCommentOut.PerformClick()
        ' Only the selection "<tab " is wrapped, not its whole line.
        Assert.Equal(moved.Replace("<tab ", "<!--<tab -->"), wnd.Editor.Text)
        main.miUndo.PerformClick()
        Assert.Equal(moved, wnd.Editor.Text)
        ' Redo comments "<tab " out again. Selecting all and uncommenting then restores moved, and
        ' one undo brings the comment back.
        main.miRedo.PerformClick()
        ed.cmiSelectAll.PerformClick()
        main.tsiUnComment.PerformClick()
        Assert.Equal(moved, wnd.Editor.Text)
        ed.cmiUndo.PerformClick()
        Assert.Equal(moved.Replace("<tab ", "<!--<tab -->"), wnd.Editor.Text)
        Close(wnd)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J21_Search_Find_FindNextAndPrevious_Incremental_Replace_GoTo(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        ' The two buttons differ only in case, so a case-insensitive search matches both.
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1""/>" & vbLf & "<Button id=""b2""/>")
        main.miFind.PerformClick()
        Dim dlg As Form = wnd.Editor.FindReplace.Window
        Assert.True(dlg.Visible)
        Dim boxes As ComboBox() = UI.Controls(dlg).OfType(Of ComboBox)().ToArray()
        ' boxes(0) holds the search text and boxes(1) the replacement, which shows only in Replace
        ' mode.
        boxes(0).Text = "button"
        UI.Controls(dlg).OfType(Of Button)().First(Function(b) b.Text = "Find Next").PerformClick()
        Assert.Equal("3:button", Selected(wnd))
        main.miFindNext.PerformClick()
        Assert.Equal("4:Button", Selected(wnd))
        main.miFindNext.PerformClick()
        Assert.Equal("3:button", Selected(wnd))
        main.miFindPrevious.PerformClick()
        Assert.Equal("4:Button", Selected(wnd))
        main.miIncrementalSearch.PerformClick()
        Dim search As TextBox = UI.Controls(wnd.Editor).OfType(Of TextBox)().Single()
        Assert.True(search.Visible)
        search.Text = "grou"
        Assert.Equal("5:grou", Selected(wnd))
        main.miReplace.PerformClick()
        Assert.True(boxes(1).Visible)
        boxes(0).Text = "button"
        boxes(1).Text = "toggleButton"
        UI.Controls(dlg).OfType(Of Button)().First(Function(b) b.Text = "Replace All").PerformClick()
        ' Splitting on "<toggleButton id" gives one more piece than there are matches, so the
        ' count of 2 shows that both spellings were replaced.
        Assert.Equal(2, wnd.Editor.Text.Split(New String() {"<toggleButton id"}, StringSplitOptions.None).Length - 1)
        ' Go To: the number typed replaces the current line's, and the keys go back into the editor.
        UI.Answer(Sub(f)
                      UI.Controls(f).OfType(Of TextBox)().Single().SelectedText = "2"
                      UI.Click("OK")(f)
                  End Sub)
        main.miGoTo.PerformClick()
        Assert.Equal(1, wnd.Editor.Caret.LineNumber)
        ' The window manager hands the focus back to the main window's active control once the dialog has gone.
        main.ActiveControl.Focus()
        UI.Pump()
        Assert.True(UI.Controls(wnd.Editor).OfType(Of RichTextBox)().Single().Focused)
        dlg.Dispose()
        Close(wnd)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J22_Bookmarks_ToggleByMenuAndMarginClick_NextPrevious_ClearAllAfterConfirming(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1""/>")
        ' Returns the lines whose marker mask has the 2 bit set, counted from 0.
        Dim marked As Func(Of Integer()) = Function() wnd.Editor.Lines.Where(Function(l) (l.GetMarkerMask() And 2) <> 0).Select(Function(l) l.Number).ToArray()
        wnd.Editor.Lines(1).Select()
        main.miToggleBookmark.PerformClick()
        ' A click in the marker margin beside line 4.
        Dim box As RichTextBox = wnd.Editor.Controls.OfType(Of RichTextBox)().Single()
        Dim strip As Control = wnd.Editor.Controls.Cast(Of Control)().Single(Function(c) c.Dock = DockStyle.Left)
        strip.Refresh()
        ExplorerTests.Raise(strip, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, wnd.Editor.Margins(0).Width + 2, box.GetPositionFromCharIndex(wnd.Editor.Text.IndexOf("<button")).Y + 2, 0))
        Assert.Equal({1, 3}, marked())
        wnd.Editor.Lines(0).Select()
        main.miNextBookmark.PerformClick()
        Assert.Equal(1, wnd.Editor.Caret.LineNumber)
        main.miNextBookmark.PerformClick()
        Assert.Equal(3, wnd.Editor.Caret.LineNumber)
        main.miPreviousBookmark.PerformClick()
        Assert.Equal(1, wnd.Editor.Caret.LineNumber)
        main.miToggleBookmark.PerformClick()
        Assert.Equal({3}, marked())
        ' No on the confirmation must leave the bookmarks in place. Only Yes clears them.
        UI.Answer(UI.Click("No"))
        main.miClearAllBookmarks.PerformClick()
        Assert.Equal({3}, marked())
        UI.Answer(UI.Click("Yes"))
        main.miClearAllBookmarks.PerformClick()
        Assert.Empty(marked())
        Close(wnd)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J23_View_Zoom_Folding_Toolbox(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1""/>")
        ' Two zoom-ins and one zoom-out leave 1. Two zoom-outs from there give -1, and reset
        ' returns to 0.
        main.miZoomIn.PerformClick()
        main.tsiZoomIn.PerformClick()
        main.tsiZoomOut.PerformClick()
        Assert.Equal(1, wnd.Editor.Zoom)
        main.miZoomOut.PerformClick()
        main.miZoomOut.PerformClick()
        main.miZoomReset.PerformClick()
        Assert.Equal(0, wnd.Editor.Zoom)
        Dim folded As Func(Of String) = Function() String.Join("", wnd.Editor.Lines.Select(Function(l) If(l.FoldExpanded, "-", "+")))
        main.miFoldAll.PerformClick()
        Assert.Equal("+++--", folded())
        main.miUnfoldAll.PerformClick()
        Assert.Equal("-----", folded())
        wnd.Editor.Lines(2).Select()
        main.miCollapseCurrentLevel.PerformClick()
        Assert.Equal("--+--", folded())
        main.miUncollapseCurrentLevel.PerformClick()
        Assert.Equal("-----", folded())
        Close(wnd)

        ' The dock state is kept so that the toolbox reopened from the View menu can be checked to
        ' come back where it was.
        Dim state As WeifenLuo.WinFormsUI.Docking.DockState = main.ToolboxWindow.DockState
        main.ToolboxWindow.Close()
        ' Closing the toolbox leaves the main window with no ToolboxWindow until View brings a new
        ' one.
        Assert.Null(main.ToolboxWindow)
        main.miViewToolbox.PerformClick()
        Assert.True(main.ToolboxWindow.Visible)
        Assert.Equal(state, main.ToolboxWindow.DockState)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J24_PrintPreviewShowsThePart_PrintSendsItToTheDefaultPrinter(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        ' The tick count makes the label unique to this run, so only the PDF from this print can
        ' match it.
        Dim id As String = Date.Now.Ticks.ToString()
        ' A label of 150 x's makes a line too long for the page, so it must wrap.
        Dim wnd As frmDocumentParent = Edit(office, "<button id=""b1"" label=""" & New String("x"c, 150) & id & """/>")
        Dim pages As Integer
        UI.Answer(Sub(f)
                      ' Printing again through a PreviewPrintController counts the pages without
                      ' paper. The part must fit on one page.
                      Dim doc As Drawing.Printing.PrintDocument = UI.Controls(f).OfType(Of PrintPreviewControl)().Single().Document
                      doc.PrintController = New Drawing.Printing.PreviewPrintController
                      doc.Print()
                      pages = CType(doc.PrintController, Drawing.Printing.PreviewPrintController).GetPreviewPageInfo().Length
                      f.Close()
                  End Sub)
        main.miPrintPreview.PerformClick()
        Assert.Equal(1, pages)
        ' The default printer is expected to write its PDF into the PDF folder under HOME. Files
        ' that were already there are left out.
        Dim dir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As String() = If(Directory.Exists(dir), Directory.GetFiles(dir), {})
        main.miPrint.PerformClick()
        ' The printer's new PDF holding this part, once its text can be read (pdftotext of poppler-utils).
        Dim printed As String = ""
        ' Up to 60 checks, 500 each, while the printer writes the file.
        For i As Integer = 1 To 60
            UI.Pump(500)
            For Each pdf As String In If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf").Except(before), {})
                ' pdftotext writes the PDF's text to standard output ("-"). -raw keeps the content
                ' stream order.
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-raw """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                Dim text As String = p.StandardOutput.ReadToEnd().Replace(vbLf, "")
                p.WaitForExit()
                If text.Contains(id) AndAlso text.Contains("</customUI>") Then printed = text
            Next
            If printed <> "" Then Exit For
        Next
        ' Every character of the part is on the page, the long line wrapped.
        Assert.Equal(wnd.Editor.Text.Replace(vbLf, "").Replace(" ", ""), printed.Replace(" ", "").Replace(ChrW(&HFB03), "ffi").Replace(vbFormFeed, ""))
        Close(wnd)
    End Sub

End Class
