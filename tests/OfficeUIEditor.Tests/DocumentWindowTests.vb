''' <summary>
''' The document jobs of the main window (J8, J9, J13, J14, J30), on a file made by File > New and
''' on one saved by another tool.
''' </summary>
Public Class DocumentWindowTests

    ''' <summary>
    ''' A small valid 2009/07 ribbon with one tab labelled "Mine". The tests replace "Mine" to get
    ''' texts that differ from each other, or remove "&lt;/tabs&gt;" to get text that is not well
    ''' formed.
    ''' </summary>
    Private Const Ribbon As String = "<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui""><ribbon><tabs><tab id=""t1"" label=""Mine""/></tabs></ribbon></customUI>"

    ''' <summary>
    ''' The open document windows of the main window.
    ''' </summary>
    Private Shared Function Docs(main As frmMain) As frmDocumentParent()
        ' Only frmDocumentParent content is kept, so other dock content in the panel is skipped.
        ' ToArray takes a snapshot, so a later Except compares against the windows that were open
        ' at this moment.
        Return main.dckPanel.Documents.OfType(Of frmDocumentParent)().ToArray()
    End Function

    ''' <summary>
    ''' The document window of this file, which must be open once.
    ''' </summary>
    Private Shared Function Window(main As frmMain, file As String) As frmDocumentParent
        ' Single throws when no window, or more than one, has this file name, so every caller also
        ' checks that the file was opened exactly once.
        Return Docs(main).Single(Function(d) d.Package.FileName = file)
    End Function

    ''' <summary>
    ''' The files of the Recent Files menu and of config.general.xml, each joined by "|".
    ''' </summary>
    Private Shared Function Recent(main As frmMain) As String()
        ' The options are read again from config.general.xml on each call, so the second string
        ' shows what was written to disk rather than an earlier copy.
        Dim opts As New Options.File.General
        opts.Read()
        ' Both lists are joined in the same way so that one Assert.All can check the menu and the
        ' file against the same expectation, with the oldest entry first and the newest last.
        Return {String.Join("|", main.miRecentFiles.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text)), String.Join("|", opts.RecentFilesList)}
    End Function

    ''' <summary>
    ''' Adds the 2010 part from the explorer's menu and opens it in the editor with this text typed.
    ''' </summary>
    Private Shared Sub AddPart(wnd As frmDocumentParent, text As String)
        ' The menu click adds the RibbonX14 part, and OpenPart then shows it in the editor.
        ' Setting the text afterwards is what makes the document count as changed.
        wnd.Explorer.Add2010CustomUIToolStripMenuItem.PerformClick()
        wnd.OpenPart(XMLParts.RibbonX14)
        wnd.Editor.Text = text
        UI.Pump(100)
    End Sub

    ''' <summary>
    ''' Opens its own Document on the file, so the result shows what really reached the disk and not
    ''' what the window holds. The Using block closes the file again before the next save.
    ''' </summary>
    Private Shared Function PartText(file As String) As String
        Using doc As New Document(file)
            ' A missing RibbonX14 part reads as "", so "" means no part was saved.
            Return If(doc.GetPart(Part.CustomUIParts.RibbonX14)?.ReadCustomUI(), "")
        End Using
    End Function

    ''' <summary>
    ''' False works on a file made by File &gt; New, True on the file saved by another tool.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J8_J9_OpenByMenuAndButton_AddedToRecent_RecentReopens_MissingOneRemoved(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        ' The two paths must differ, since Window later looks each file up with Single.
        Dim files As String() = {ExplorerTests.File(office), ExplorerTests.File(office)}
        ' Each answer is set before the click that opens its file dialog, first for the menu item
        ' and then for the tool bar button.
        UI.Answer(UI.FileName(files(0)))
        main.miOpen.PerformClick()
        UI.Answer(UI.FileName(files(1)))
        main.tsiOpen.PerformClick()
        UI.Pump()
        For Each f As String In files
            Dim wnd As frmDocumentParent = Window(main, f)
            ' The outline's root node shows only the file name, not the full path.
            Assert.Equal(Path.GetFileName(f), wnd.Explorer.tvOutline.Nodes(0).Text)
            wnd.Close()
            Assert.True(wnd.IsDisposed)
        Next
        ' EndsWith allows older entries left by earlier tests. The file opened last (files(1))
        ' must be newest.
        Assert.All(Recent(main), Sub(r) Assert.EndsWith(files(0) & "|" & files(1), r))

        ' Reopening files(0) from the Recent Files menu must move it behind files(1).
        main.miRecentFiles.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = files(0)).PerformClick()
        UI.Pump()
        Window(main, files(0)).Close()
        Assert.All(Recent(main), Sub(r)
                                     Assert.EndsWith(files(1) & "|" & files(0), r)
                                     ' IndexOf equal to LastIndexOf means files(0) is listed once,
                                     ' not added a second time.
                                     Assert.Equal(r.IndexOf(files(0)), r.LastIndexOf(files(0)))
                                 End Sub)

        ' The file stays in the recent list but is gone from the disk. Clicking it brings a
        ' question, and Yes removes the entry.
        IO.File.Delete(files(1))
        UI.Answer(UI.Click("Yes"))
        main.miRecentFiles.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = files(1)).PerformClick()
        Assert.All(Recent(main), Sub(r) Assert.DoesNotContain(files(1), r))
        ' The removal must show in both the menu and the config file, and no window may open for
        ' the deleted file.
        Assert.DoesNotContain(Docs(main), Function(d) d.Package.FileName = files(1))
    End Sub

    <Fact>
    Public Sub J8_CommandLineAndDrop_OpenDocuments_UnknownFormatTold_MissingFileDroppedFromRecent()
        ' Each of the four command-line arguments and each dropped file takes a different path: an
        ' unknown extension, a file to open, a missing file and the office file.
        Dim main As frmMain = UI.MainForm()
        Dim made As String = DocumentTests.NewFile("pptm")
        Dim office As String = ExplorerTests.OfficeFile()
        Dim missing As String = DocumentTests.NewFile("xlsx")
        ' Recording the file in the recent list before deleting it gives a path that the list
        ' knows but the disk no longer has.
        main.AddToRecent(missing)
        IO.File.Delete(missing)
        Dim told As New List(Of String)
        ' tell records the captions of a dialog's buttons, with "&" removed so that "&Yes"
        ' compares as "Yes", and then clicks the given answer. told therefore holds one entry per
        ' dialog, in the order the dialogs appeared.
        Dim tell As Func(Of String, Action(Of Form)) = Function(answer) Sub(f)
                                                                            told.Add(String.Join(" ", UI.Controls(f).OfType(Of Button)().Select(Function(b) b.Text.Replace("&", ""))))
                                                                            UI.Click(answer)(f)
                                                                        End Sub
        ' As the program starts with files on its command line.
        UI.SetCommandLine("notes.txt", made, missing, office)
        ' The answers are used in order: OK for the notes.txt message, then Yes for the missing
        ' file's question, as the told assertion below confirms.
        UI.Answer(tell("OK"), tell("Yes"))
        ' A new frmMain is built so that its start-up sees the command line that was just set.
        Dim started As New frmMain
        started.Show()
        UI.Pump()
        ' The command line is cleared at once so that forms made later start without these files.
        UI.SetCommandLine()
        Assert.Equal({made}, Docs(started).Select(Function(d) d.Package.FileName))
        ' Of the four arguments, only made ended up in a window.
        Assert.Equal({"OK", "Yes No"}, told)
        Assert.All(Recent(started), Sub(r) Assert.DoesNotContain(missing, r))
        started.Close()

        ' The windows open before the drop are kept so that Except leaves only the windows the
        ' drop opened.
        Dim before As frmDocumentParent() = Docs(main)
        UI.Answer(tell("OK"))
        ' notes.txt adds a third "OK" message. The dropped windows follow the drop order: office
        ' first, then made.
        ExplorerTests.Drop(main.dckPanel, office, "notes.txt", made)
        Dim dropped As frmDocumentParent() = Docs(main).Except(before).ToArray()
        Assert.Equal({office, made}, dropped.Select(Function(d) d.Package.FileName))
        Assert.Equal({"OK", "Yes No", "OK"}, told)
        For Each wnd As frmDocumentParent In dropped
            wnd.Close()
        Next
    End Sub

    ''' <summary>
    ''' Each of the three ways of saving runs once, each on its own text ("Tab0", "Tab1", "Tab2"). A
    ''' save that did nothing would leave the previous round's text in the file, and the assertion
    ''' would fail.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub J13_Save_ByMenuButtonAndCtrlS_TextReachesTheFile_MarkGoes_ReopenShowsIt(office As Boolean)
        Dim main As frmMain = UI.MainForm()
        Dim file As String = ExplorerTests.File(office)
        ' Another document open before: the one opened last is the one saved.
        Dim other As frmDocumentParent = ExplorerTests.Open(DocumentTests.NewFile("xlsx"))
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        AddPart(wnd, "")
        ' The third way calls the editor's protected ProcessCmdKey through reflection with Ctrl+S,
        ' the path a keyboard shortcut takes.
        Dim saves As Action() = {Sub() main.miSave.PerformClick(), Sub() main.tsiSave.PerformClick(),
                                 Sub() GetType(Control).GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(wnd.Editor, {Message.Create(wnd.Editor.Handle, &H100, IntPtr.Zero, IntPtr.Zero), Keys.Control Or Keys.S})}
        For i As Integer = 0 To 2
            Dim text As String = Ribbon.Replace("Mine", "Tab" & i)
            wnd.Editor.Text = text
            ' An edit adds "*" to the tab text, and a save must remove it again.
            Assert.Equal(Path.GetFileName(file) & "*", wnd.TabText)
            saves(i)()
            Assert.Equal(Path.GetFileName(file), wnd.TabText)
            Assert.Equal(text, PartText(file))
        Next
        wnd.Close()
        ' Reopening after the window is closed must show the last text saved, Tab2.
        wnd = ExplorerTests.Open(file)
        wnd.OpenPart(XMLParts.RibbonX14)
        Assert.Equal(Ribbon.Replace("Mine", "Tab2"), wnd.Editor.Text)
        ' The office file keeps its 2007 part next to the added 2010 part.
        If office Then Assert.Equal("RibbonX12 RibbonX14", String.Join(" ", wnd.Package.getCustomUIParts()))
        wnd.Close()
        other.Close()
    End Sub

    <Fact>
    Public Sub J13_InvalidXmlNotSaved_ClosingAChangedDocumentAsks_CancelKeeps_NoDiscards_YesSaves()
        Dim main As frmMain = UI.MainForm()
        Dim file As String = ExplorerTests.OfficeFile()
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        AddPart(wnd, Ribbon.Replace("</tabs>", ""))
        UI.Answer(UI.Click("OK"))
        main.miSave.PerformClick()
        Assert.EndsWith("*", wnd.TabText)
        ' "" means the RibbonX14 part never reached the file.
        Assert.Equal("", PartText(file))

        ' Cancel on the close question must leave the window open. No then closes it without
        ' writing anything, so the file still has no part.
        UI.Answer(UI.Click("Cancel"))
        wnd.Close()
        Assert.False(wnd.IsDisposed)
        UI.Answer(UI.Click("No"))
        wnd.Close()
        Assert.True(wnd.IsDisposed)
        Assert.Equal("", PartText(file))

        wnd = ExplorerTests.Open(file)
        AddPart(wnd, Ribbon)
        ' Yes on the close question saves before closing, so the full ribbon is on disk
        ' afterwards.
        UI.Answer(UI.Click("Yes"))
        wnd.Close()
        Assert.True(wnd.IsDisposed)
        Assert.Equal(Ribbon, PartText(file))

        ' A document with no file yet: Yes asks for a name, and cancelling that keeps it open.
        wnd = ExplorerTests.Open(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx"))
        AddPart(wnd, Ribbon)
        ' The answers are used in order: Yes to the save question, then Cancel in the file-name
        ' dialog.
        UI.Answer(UI.Click("Yes"), UI.Click("Cancel"))
        wnd.Close()
        Assert.False(wnd.IsDisposed)
        UI.Answer(UI.Click("No"))
        wnd.Close()
        Assert.True(wnd.IsDisposed)
    End Sub

    ''' <summary>
    ''' Each case saves to another extension, which changes the main part's content type and the
    ''' application named in the dialog title. "DOCX" checks that an upper-case extension is still
    ''' recognised as Word.
    ''' </summary>
    <Theory>
    <InlineData(False, "docx", "docm", "Word", "application/vnd.ms-word.document.macroEnabled.main+xml")>
    <InlineData(False, "pptx", "potx", "PowerPoint", "application/vnd.openxmlformats-officedocument.presentationml.template.main+xml")>
    <InlineData(False, "xlsx", "xlsm", "Excel", "application/vnd.ms-excel.sheet.macroEnabled.main+xml")>
    <InlineData(True, "docm", "dotm", "Word", "application/vnd.ms-word.template.macroEnabledTemplate.main+xml")>
    <InlineData(False, "DOCX", "dotx", "Word", "application/vnd.openxmlformats-officedocument.wordprocessingml.template.main+xml")>
    Public Sub J14_SaveAs_FormatsDialog_NewNameAndFormat_WindowReopenedOnIt(office As Boolean, ext As String, newExt As String, app As String, ct As String)
        Dim main As frmMain = UI.MainForm()
        ' When office is True, the file saved by another tool is used and ext is ignored.
        Dim file As String = If(office, ExplorerTests.OfficeFile(), DocumentTests.NewFile(ext))
        ' The folder and base name stay the same and only the extension changes, for example
        ' x.docx becomes x.docm.
        Dim saved As String = Path.ChangeExtension(file, newExt)
        Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
        AddPart(wnd, Ribbon)
        Dim title As String = Nothing
        ' The answer records the Save As dialog's caption before typing the new name.
        UI.Answer(Sub(f)
                      title = f.Text
                      UI.FileName(saved)(f)
                  End Sub)
        main.miSaveAs.PerformClick()
        Assert.Equal("Save As Microsoft " & app & " File", title)
        ' After Save As the window is bound to the new file: its package, tab text and outline
        ' root all show the new name, and the editor keeps its text.
        Assert.Equal(saved, wnd.Package.FileName)
        Assert.Equal(Path.GetFileName(saved), wnd.TabText)
        Assert.Equal(Path.GetFileName(saved), wnd.Explorer.tvOutline.Nodes(0).Text)
        Assert.Equal(Ribbon, wnd.Editor.Text)
        ' The explorer works on the new file too.
        UI.Answer(Sub(f)
                      title = f.Text
                      UI.Click("Cancel")(f)
                  End Sub)
        ' The Properties dialog's caption is expected to carry the new file name.
        wnd.Explorer.tsiProperties.PerformClick()
        Assert.Equal(Path.GetFileName(saved) & " Properties", title)
        wnd.Close()
        ' The window closes with no answer set, so Save As left no pending change to ask about.
        Assert.True(wnd.IsDisposed)
        Assert.Equal(Ribbon, PartText(saved))
        ' The original file was never saved, so it still has no 2010 part.
        Assert.Equal("", PartText(file))
        Using pkg As Package = Package.Open(saved, FileMode.Open, FileAccess.Read)
            ' The officeDocument relationship at the package root points to the main part.
            ' ResolvePartUri turns its relative target into the part's URI so that its content
            ' type can be read.
            Dim rel As PackageRelationship = pkg.GetRelationshipsByType("http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument").Single()
            Assert.Equal(ct, pkg.GetPart(PackUriHelper.ResolvePartUri(rel.SourceUri, rel.TargetUri)).ContentType)
        End Using
    End Sub

    <Fact>
    Public Sub J30_Exit_AsksForAChangedDocument_CancelKeepsTheProgram_YesSavesAndCloses()
        Dim file As String = ExplorerTests.OfficeFile()
        ' The jump list file is deleted first, so finding it afterwards shows that this run wrote
        ' it.
        Dim jumpList As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jumplist.txt")
        IO.File.Delete(jumpList)
        Dim main As frmMain = Nothing
        Dim open As Boolean
        ' A Forms timer ticks on the message loop that Run starts. Stopping it at the start of the
        ' handler makes the handler run once.
        Dim t As New Timer() With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               ' The form that the application runs, not one made by this test.
                               main = OfficeUIEditor.My.MyProject.Forms.frmMain
                               ' Windows left changed by earlier tests are marked unchanged, so
                               ' that exiting asks only about the window this test edits.
                               For Each left As frmDocumentParent In Docs(main)
                                   left.Package.IsDirty = False
                               Next
                               Dim wnd As frmDocumentParent = ExplorerTests.Open(file)
                               AddPart(wnd, Ribbon)
                               ' Cancel on the exit question must keep both the program and the
                               ' window open. The result is stored in open and checked after Run
                               ' returns.
                               UI.Answer(UI.Click("Cancel"))
                               main.miExit.PerformClick()
                               open = main.Visible AndAlso Not wnd.IsDisposed
                               ' Yes on the second exit saves the part and lets the program close,
                               ' which ends Run.
                               UI.Answer(UI.Click("Yes"))
                               main.miExit.PerformClick()
                           End Sub
        t.Start()
        UI.SetCommandLine()
        ' Run is given an empty argument list, and the command line was cleared just before.
        GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("Run").Invoke(OfficeUIEditor.My.MyProject.Application, {New String() {}})
        Assert.True(open)
        Assert.True(main.IsDisposed)
        Assert.Equal(Ribbon, PartText(file))
        Assert.True(IO.File.Exists(jumpList))
    End Sub

    <Fact>
    Public Sub J9_RecentList_AFileOpenedAgainMovesToTheEnd_OnlyTheAllowedNewestAreKept()
        Dim opts As New Options.File.General
        opts.Read()
        ' A copy is kept because RecentFilesList is changed in place below.
        Dim before As New List(Of String)(opts.RecentFilesList)
        Dim allowed As Integer = opts.RecentFilesAllowed
        Try
            opts.RecentFilesAllowed = 3
            For Each f As String In {"a.docx", "b.docx", "c.docx", "a.docx", "d.docx"}
                opts.RecentFiles.Write(f)
            Next
            opts.Write()
            Dim reread As New Options.File.General
            reread.Read()
            ' Reading the file back through a new object shows the order and the limit that were
            ' written to disk.
            Assert.Equal({"c.docx", "a.docx", "d.docx"}, reread.RecentFilesList)
        Finally
            ' The earlier list and limit are restored even when an assertion fails, so the recent
            ' list used by other tests stays as it was.
            opts.RecentFilesList.Clear()
            opts.RecentFilesList.AddRange(before)
            opts.RecentFilesAllowed = allowed
            opts.Write()
        End Try
    End Sub

End Class
