' Runs the editor's main window. It docks document windows and the toolbox in dckPanel, and opens
' files chosen from menus, the command line, the recent files menu or drag and drop. Edit, search,
' fold and bookmark commands are handed to whichever frmDocumentParent is active. Settings come
' from Options.File.General and are read fresh wherever needed: Load applies window, docking and
' recent-file state, and FormClosing writes window and docking state back and rebuilds the taskbar
' jump list. Recent files pass through AddToRecent, which saves the list and rebuilds the menu
' with ReadRecentFiles, and jump list links feed paths back in as command-line arguments on the
' next start.
Imports MelraLor

Public Class frmMain

    ''' <summary>
    ''' Holds the toolbox docked in dckPanel. It stays Nothing when restored dock state has no
    ''' contents, and miViewToolbox_Click creates a toolbox only while it is Nothing.
    ''' </summary>
    Private _ToolboxWindow As frmToolbox
    Public Property ToolboxWindow() As frmToolbox
        Get
            Return Me._ToolboxWindow
        End Get
        Set(ByVal value As frmToolbox)
            Me._ToolboxWindow = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: the dock state is restored, or the toolbox shown, before files from the
    ''' command line are opened, so their windows dock into a panel that is already laid out; the
    ''' recent files menu is filled last.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the user has persist docking i.e. read the settings in the Options dialog...
        Dim opts As New Options.File.General
        ' A fresh options object is read for this load, and its two flags below are independent,
        ' so window placement can be restored without docking state and the reverse.
        opts.Read()

        If opts.ApplicationPersistence Then
            Dim wndpos As New Options.File.WindowPositions
            wndpos.Read(Me)
        End If

        If opts.DockingPersistence Then
            Dim dckPanelState As New Options.File.DockPanelPersistance
            ' Reading the saved layout recreates the docked contents; the cast below relies on the
            ' first restored content being a frmToolbox, and DirectCast throws if it is any other
            ' form.
            dckPanelState.Read(Me)

            ' If the docking persistence was set, determine if the toolbox is currently docked
            ' and loaded into the DockPanel...
            If (dckPanel.Contents.Count > 0) Then
                ' Get a reference to the toolbox window...
                Me._ToolboxWindow = DirectCast(dckPanel.Contents(0).DockHandler.Form, frmToolbox)
            End If
        Else
            ' Not using persistence, therefore load it.
            Me._ToolboxWindow = New frmToolbox(Me)
            ' The toolbox is constructed with a reference to this form and docked into dckPanel.
            Me._ToolboxWindow.Show(dckPanel)
        End If
        '
        ' Is the the application started with any command line arguments...?
        '
        Dim commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        ' Paths passed at start arrive here, including those from the jump list's recent-file
        ' links, whose quoted argument reaches this collection as one path with the quotes
        ' removed.
        If commandLineArgs.Count > 0 Then
            ' This can open several files...
            Me._OpenDragFiles(commandLineArgs)
        End If

        ' Update the name with the product name...
        Me.miAbout.Text = String.Format(Me.miAbout.Text, My.Application.Info.ProductName)

        ' Read the recent files...
        Me.ReadRecentFiles()
    End Sub

    '
    ' To write back the settings...
    '
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Options are read again rather than kept from Load, so changes made in the Options dialog
        ' during the session decide what is written back.
        Dim opts As New Options.File.General
        opts.Read()

        If opts.ApplicationPersistence Then
            Dim wndpos As New Options.File.WindowPositions
            wndpos.Write(Me)
        End If

        If opts.DockingPersistence Then
            Dim dckPanelState As New Options.File.DockPanelPersistance
            ' Only the dock panel is passed to Write, whereas Read at load time takes the whole
            ' form.
            dckPanelState.Write(Me.dckPanel)
        End If

        ' If running on Windows 7 then display menu items on the taskbar...
        If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
            ' Remove all tasks...
            Dim executablePath As String = Diagnostics.Process.GetCurrentProcess().MainModule.FileName
            ' The jump list is built again each time the window closes, and user tasks are cleared
            ' first so no earlier user tasks remain alongside the new ones.
            Dim list As Microsoft.WindowsAPICodePack.Taskbar.JumpList = Microsoft.WindowsAPICodePack.Taskbar.JumpList.CreateJumpList()
            list.ClearAllUserTasks()

            '
            ' Provide a "recent" files category...
            '
            Dim customCategory As New Microsoft.WindowsAPICodePack.Taskbar.JumpListCustomCategory("Recent Files")
            Dim link As Microsoft.WindowsAPICodePack.Taskbar.JumpListLink = Nothing
            ' Each recent path becomes a link that starts this same executable with the path as
            ' its argument; for C:\docs\a b.xlsx the title is a b.xlsx and the argument is the
            ' full path in quotes, so the space does not split it into two arguments.
            For Each file In opts.RecentFilesList

                link = New Microsoft.WindowsAPICodePack.Taskbar.JumpListLink(executablePath, IO.Path.GetFileName(file))
                link.Arguments = """" & file & """"
                ' Icon index 0 of the editor's own executable marks these links as the editor's
                ' files.
                link.IconReference = New Microsoft.WindowsAPICodePack.Shell.IconReference(executablePath, 0)
                customCategory.AddJumpListItems(link)
            Next
            list.AddCustomCategories(customCategory)

            '
            ' Provide a newfiles category for the JumpList
            '
            Dim customCategory2 As New Microsoft.WindowsAPICodePack.Taskbar.JumpListCustomCategory("Tasks")

            ' Get the default browser...
            Dim browser As String = CStr(Me._GetDefaultBrowser())
            Dim Version As String = String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
            Dim versionLink As String = "http://www.ribbon-editor.example/index.php/RibbonEditor/Version/"
            ' This link's target is the URL itself; only its icon is taken from the default
            ' browser found above.
            link = New Microsoft.WindowsAPICodePack.Taskbar.JumpListLink(versionLink & Version, "Check for Updates")
            link.IconReference = New Microsoft.WindowsAPICodePack.Shell.IconReference(browser, 0)
            customCategory2.AddJumpListItems(link)
            list.AddCustomCategories(customCategory2)

            ' provide a URL category for the JumpList
            Dim customCategory3 As New Microsoft.WindowsAPICodePack.Taskbar.JumpListCustomCategory("URLs")
            Dim siteLink As String = "http://www.ribbon-editor.example/"
            Dim webLog As String = "http://www.ribbon-editor.example/blog"
            link = New Microsoft.WindowsAPICodePack.Taskbar.JumpListLink(siteLink, "Office Ribbon Editor Website")
            link.IconReference = New Microsoft.WindowsAPICodePack.Shell.IconReference(browser, 0)
            customCategory3.AddJumpListItems(link)
            link = New Microsoft.WindowsAPICodePack.Taskbar.JumpListLink(webLog, "Office Ribbon Editor Blog")
            link.IconReference = New Microsoft.WindowsAPICodePack.Shell.IconReference(browser, 0)
            customCategory3.AddJumpListItems(link)
            list.AddCustomCategories(customCategory3)
            ' Neither hides the shell's own Recent and Frequent categories, so only the three
            ' custom categories appear.
            list.KnownCategoryToDisplay = Microsoft.WindowsAPICodePack.Taskbar.JumpListKnownCategoryType.Neither

            'show the new categories.
            list.Refresh()
        End If
    End Sub

    ' Gets the default browser. When we load the browser, we want to show our favourite web page
    ' The jumplist has the icons of the default browser. As we want the default browser to open when the shortcut is clicked
    Private Function _GetDefaultBrowser()
        ' The function declares no return type, so it returns Object and callers convert it with
        ' CStr. The third argument comes back when the key exists but has no default value: Not
        ' Found holds no quote, so it splits at its space and gives Not, which is no file, and
        ' miCheckForUpdates then falls back to the bare URL.
        Dim sBrowser As String = CStr(My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\HTTP\shell\open\command", "", "Not Found"))
        ' A value that begins with a quoted executable path, such as "C:\b\x.exe" -- "%1", splits
        ' into "", C:\b\x.exe, " -- ", %1, "", and element 1 is the executable. An unquoted value
        ' such as C:\b\x.exe %1 gives its text up to the first space. It is used as an icon
        ' source for the jump list links and to open the update page.
        Dim parts() As String = Split(sBrowser, """")
        If parts.Length < 2 Then Return Split(sBrowser, " ")(0)
        Return parts(1)
    End Function

    ''' <summary>
    ''' A save dialog built for the chosen version asks for the target path, and the new file opens
    ''' in a docked editor window only when generation reports success; Cancel or a False result
    ''' leaves nothing opened.
    ''' </summary>
    Private Sub _GenerateWorkbook(ByVal xl As Office.Document.Excel)
        Dim xlDialogs As New Office.Document.Excel.Dialogs
        Dim dlgFile As SaveFileDialog = xlDialogs.CreateDialog(xl.WorkbookVersion)
        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If xl.GenerateWorkbook(dlgFile.FileName) Then
                Dim xlWindow As New frmDocumentParent(dlgFile.FileName)
                xlWindow.Show(Me.dckPanel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as _GenerateWorkbook, applied to PowerPoint presentations and their version.
    ''' </summary>
    Private Sub _GeneratePresentation(ByVal pp As Office.Document.PowerPoint)
        Dim ppDialogs As New Office.Document.PowerPoint.Dialogs
        Dim dlgFile As SaveFileDialog = ppDialogs.CreateDialog(pp.PresentationVersion)
        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If pp.GeneratePresentation(dlgFile.FileName) Then
                Dim ppWindow As New frmDocumentParent(dlgFile.FileName)
                ppWindow.Show(Me.dckPanel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as _GenerateWorkbook, applied to Word documents and their version.
    ''' </summary>
    Private Sub _GenerateDocument(ByVal wd As Office.Document.Word)
        Dim wdDialogs As New Office.Document.Word.Dialogs

        Dim dlgFile As SaveFileDialog = wdDialogs.CreateDialog(wd.DocumentVersion)
        If dlgFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If wd.GenerateDocument(dlgFile.FileName) Then
                Dim wdWindow As New frmDocumentParent(dlgFile.FileName)
                wdWindow.Show(Me.dckPanel)
            End If
        End If
    End Sub

    Private Sub FileToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each New-file menu item only picks the Office version; the Generate method does the dialog,
    ''' the file creation and the opening.
    ''' </summary>
    Private Sub miExcel2007File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExcel2007File.Click
        _GenerateWorkbook(New Office.Document.Excel(Office.Document.Excel.eXLVersion.xlVersion2007))
    End Sub

    Private Sub miExcel2010File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExcel2010File.Click
        _GenerateWorkbook(New Office.Document.Excel(Office.Document.Excel.eXLVersion.xlVersion2010))
    End Sub

    Private Sub miPowerPoint2007File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPowerPoint2007File.Click
        _GeneratePresentation(New Office.Document.PowerPoint(Office.Document.PowerPoint.ePPVersions.xl2007))
    End Sub

    Private Sub miPowerPoint2010File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPowerPoint2010File.Click
        _GeneratePresentation(New Office.Document.PowerPoint(Office.Document.PowerPoint.ePPVersions.xl2010))
    End Sub

    Private Sub miWord2007File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWord2007File.Click
        _GenerateDocument(New Office.Document.Word(Office.Document.Word.eWDVersions.xl2007))
    End Sub

    Private Sub miWord2010File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miWord2010File.Click
        _GenerateDocument(New Office.Document.Word(Office.Document.Word.eWDVersions.xl2010))
    End Sub

    Private Sub miOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOpen.Click, tsiOpen.Click
        ' Using disposes the dialog after the With block, whether or not a file was chosen.
        Using dlg As New OpenFileDialog
            With dlg
                .Title = My.Resources.idsOpenDocumentDialogTitle
                ' Each resource must be a description|pattern pair, because the pairs are joined
                ' with | into one filter string; the order here sets the dropdown order, with all
                ' Office documents first and all files last.
                .Filter = My.Resources.idsFilterAllOfficeDocuments & "|" & My.Resources.idsFilterExcelDocuments & "|" & _
                          My.Resources.idsFilterWordDocuments & "|" & My.Resources.idsFilterPPTDocuments & "|" & My.Resources.idsFilterAllFiles
                .FilterIndex = 0
                ' RestoreDirectory puts the process's current directory back after the dialog, so
                ' the folder browsed to does not change how relative paths resolve elsewhere.
                .RestoreDirectory = True
                .AutoUpgradeEnabled = True

                ' Get a reference to the parent window docking...
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The document window loads the file by name, and the path is recorded as
                    ' recent only after the window is shown.
                    Dim documentWindow As New frmDocumentParent(.FileName)
                    documentWindow.Show(Me.dckPanel)
                    ' Store the file location...
                    Me.AddToRecent(.FileName)
                End If
            End With
        End Using
    End Sub

    Private Sub miSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSave.Click, tsiSave.Click
        ' DirectCast of Nothing yields Nothing, so the guard below covers the case of no open
        ' document, while an active document of any other type makes DirectCast throw. Every
        ' per-document handler below follows this same pattern.
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' Save reports success; only then is every * stripped from the tab text and the file
        ' recorded in the recent list.
        If wndParent.Save() Then
            wndParent.TabText = wndParent.TabText.Replace("*", String.Empty)
            Me.AddToRecent(wndParent.Package.FileName)
        End If
    End Sub

    Private Sub miSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveAs.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' The recent entry uses Package.FileName as it stands after SaveAs returns, so a new name
        ' chosen in the dialog is the one recorded.
        wndParent.SaveAs()
        Me.AddToRecent(wndParent.Package.FileName)
    End Sub

    Private Sub miPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPrintPreview.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.PrintPreview()
    End Sub

    Private Sub miPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPrint.Click, tsiPrint.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Print()
    End Sub

    Private Sub miExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExit.Click
        ' The documents are closed first, so each changed one asks to be saved before the main
        ' window goes (Mono disposes them with it); Cancel keeps the program open.
        For Each doc As frmDocumentParent In Me.dckPanel.Documents.OfType(Of frmDocumentParent)().ToArray()
            ' The array copy is needed because closing a document takes it out of Documents during
            ' the loop. A document still not disposed after Close means its save prompt was
            ' cancelled, so exiting stops there and the later documents stay open.
            doc.Close()
            If Not doc.IsDisposed Then Exit Sub
        Next
        Try
            ' Exceptions thrown by Exit are caught and ignored, so this menu command never
            ' surfaces an error.
            Windows.Forms.Application.Exit()
        Catch ex As Exception
            ' Do nothing.
        End Try
    End Sub

    Private Sub miUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUndo.Click, tsiUndo.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Undo()
    End Sub

    Private Sub miRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRedo.Click, tsiRedo.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Redo()
    End Sub

    Private Sub miCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCut.Click, tsiCut.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Cut()
    End Sub

    Private Sub miCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopy.Click, tsiCopy.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Copy()
    End Sub

    Private Sub miPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPaste.Click, tsiPaste.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.Paste()
    End Sub

    Private Sub miSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSelectAll.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.SelectAll()
    End Sub

    Private Sub tsiCommentOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiCommentOut.Click, miCommentOut.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.CommentOut()
    End Sub

    Private Sub tsiUnComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiUnComment.Click, miUncomment.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.UnComment()
    End Sub

    Private Sub tsiZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiZoomIn.Click, miZoomIn.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.ZoomIn()
    End Sub

    Private Sub tsiZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiZoomOut.Click, miZoomOut.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.ZoomOut()
    End Sub

    Private Sub miZoomReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miZoomReset.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.ZoomReset()
    End Sub

    Private Sub miFoldAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFoldAll.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' ToggleFoldExpanded flips the state, so only expanded lines are toggled; toggling every
        ' line would reopen the lines already folded.
        For Each Line As ScintillaNet.Line In wndParent.Editor.Lines
            If Line.FoldExpanded = True Then
                Line.ToggleFoldExpanded()
            End If
        Next
    End Sub

    Private Sub miUnfoldAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUnfoldAll.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' This mirrors fold all: only collapsed lines are toggled, so lines that are already open
        ' stay as they are.
        For Each Line As ScintillaNet.Line In wndParent.Editor.Lines
            If Line.FoldExpanded = False Then
                Line.ToggleFoldExpanded()
            End If
        Next
    End Sub

    Private Sub miCollapseCurrentLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCollapseCurrentLevel.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' Acts only on the caret's line: nothing changes if that line is not expanded, and no
        ' enclosing fold is looked for.
        Dim Line As ScintillaNet.Line = wndParent.Editor.Lines.Current
        If Line.FoldExpanded = True Then
            Line.ToggleFoldExpanded()
        End If
    End Sub

    Private Sub miUncollapseCurrentLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUncollapseCurrentLevel.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' The caret's line is opened only when it reports as collapsed.
        Dim Line As ScintillaNet.Line = wndParent.Editor.Lines.Current
        If Line.FoldExpanded = False Then
            Line.ToggleFoldExpanded()
        End If
    End Sub

    Private Sub miViewToolbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewToolbox.Click
        ' The toolbox is built and docked only when no reference is held, so a toolbox already set
        ' by Load makes this a no-op.
        If ToolboxWindow Is Nothing Then
            Me._ToolboxWindow = New frmToolbox(Me)
            Me._ToolboxWindow.Show(Me.dckPanel)
        End If
    End Sub

    Private Sub miFullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFullScreen.Click
        ' Only a Normal window goes full screen. From any other state, including Maximized or
        ' Minimized, the window is restored with its border and menu. Mono reads no Maximized
        ' state, so a full screen window is also told by its missing border.
        If Me.WindowState = FormWindowState.Normal AndAlso Me.FormBorderStyle <> System.Windows.Forms.FormBorderStyle.None Then
            ' The Normal bounds are saved before the state changes, because after maximising
            ' Bounds would report the full screen size; a non-empty _NormalBounds also marks that
            ' full screen was entered from here.
            _NormalBounds = Me.Bounds
            Me.WindowState = FormWindowState.Maximized
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.msAppBar.Visible = False
        Else
            ' Maximized and Minimized windows land here too and get their border and menu back,
            ' but nothing was saved for them, so _NormalBounds stays empty and no resize follows.
            Me.WindowState = FormWindowState.Normal
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            Me.msAppBar.Visible = True
            ' Nor does Mono ask the window manager to restore the window: it is shown anew at the
            ' size it had before full screen.
            If Not _NormalBounds.IsEmpty AndAlso Me.Bounds <> _NormalBounds Then
                ' For example, with saved bounds 100,100,800,600 and current bounds covering the
                ' screen, the two differ, so the window is hidden, set to the saved rectangle and
                ' shown again.
                Me.Hide()
                Me.Bounds = _NormalBounds
                Me.Show()
            End If
            ' Clearing it makes the next entry into full screen capture fresh bounds, and makes a
            ' later restore from Maximized skip the resize.
            _NormalBounds = Rectangle.Empty
        End If
    End Sub
    ''' <summary>
    ''' Bounds of the Normal window as they were when full screen was entered, or Rectangle.Empty
    ''' when no full screen session is pending.
    ''' </summary>
    Private _NormalBounds As Rectangle

    Private Sub miFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFindNext.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.FindNext()
    End Sub

    Private Sub miFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFind.Click, tsiQuickFind.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.QuickFind()
    End Sub

    Private Sub miFindPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFindPrevious.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.FindPrevious()
    End Sub

    Private Sub miIncrementalSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miIncrementalSearch.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.IncrementalSearch()
    End Sub

    Private Sub miReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miReplace.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.QuickReplace()
    End Sub

    Private Sub miGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miGoTo.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.GotoLine()
    End Sub

    Private Sub miToggleBookmark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miToggleBookmark.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.ToggleBookmark()
    End Sub

    Private Sub miNextBookmark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miNextBookmark.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.NextBookmark()
    End Sub

    Private Sub miPreviousBookmark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPreviousBookmark.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        wndParent.PreviousBookmark()
    End Sub

    Private Sub miClearBookmarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miClearAllBookmarks.Click
        Dim wndParent As frmDocumentParent = DirectCast(Me.dckPanel.ActiveDocument, frmDocumentParent)
        If wndParent Is Nothing Then Exit Sub

        ' All bookmarks are removed only on Yes; No leaves them unchanged.
        If MessageBox.Show("Do you want to remove all bookmarks?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            wndParent.ClearAllBookMarks()
        End If
    End Sub

#Region "RecentItems"

    ''' <summary>
    ''' Rebuilds the recent files dropdown from the stored list on each call, so the menu mirrors
    ''' the saved options rather than being edited in place.
    ''' </summary>
    Private Sub ReadRecentFiles()
        Dim opts As New Options.File.General
        opts.Read()

        With Me.miRecentFiles
            ' Items are disposed from the end of the list; the loop relies on Dispose taking each
            ' item out of DropDownItems, because otherwise Count would never fall.
            While (.DropDownItems.Count > 0)
                Dim toolStripItem As ToolStripItem = .DropDownItems(.DropDownItems.Count - 1)
                toolStripItem.Dispose()
            End While

            ' An empty stored list leaves the dropdown empty.
            If opts.RecentFilesList.Count = 0 Then Exit Sub

            If .DropDownItems.Count = 0 Then
                For Each RecentFile In opts.RecentFilesList
                    ' The path is both the visible text and the Tag; RecentItem_Click reads the
                    ' Tag, so changing how the text is shown would not affect opening.
                    Dim toolStripMenu As New ToolStripMenuItem(RecentFile)
                    toolStripMenu.Tag = RecentFile
                    AddHandler toolStripMenu.Click, AddressOf RecentItem_Click

                    .DropDownItems.Add(toolStripMenu)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Read, change, write: the whole options file is reloaded before the path is added, so
    ''' settings written elsewhere since the last read are kept, and then the menu is rebuilt from
    ''' the saved result. Opening and saving files both call this.
    ''' </summary>
    Public Sub AddToRecent(ByVal strFile As String)
        Dim opts As New Options.File.General
        opts.Read()
        opts.RecentFiles.Write(strFile)
        opts.Write()

        Me.ReadRecentFiles()
    End Sub

    Private Sub RecentItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim toolStripItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        ' The path is taken from the Tag before AddToRecent runs, because that call rebuilds the
        ' menu and disposes every item, the sender included.
        Dim filename As String = TryCast(toolStripItem.Tag, String)

        ' An existing file is first recorded as recent and then opened in a new docked window.
        If System.IO.File.Exists(filename) Then
            Me.AddToRecent(filename)
            Me.ReadRecentFiles()
            Dim documentWindow As New frmDocumentParent(filename)
            documentWindow.Show(Me.dckPanel)

        Else
            ' For a missing file, Yes removes the stale path from the saved list and refreshes the
            ' menu, while No keeps the entry as it is.
            If MessageBox.Show(My.Resources.idsFileNotFound, My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim opts As New Options.File.General
                opts.Read()
                opts.RecentFiles.Remove(filename)
                opts.Write()

                Me.ReadRecentFiles()
            End If
        End If
    End Sub

#End Region

    Private Sub miOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOptions.Click
        ' A new form each time: its Load reads the options into fresh objects and controls.
        Using frm As New frmOptions
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub miReportBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The hard-coded address is handed straight to Process.Start.
        Process.Start("http://issues.ribbon-editor.example")
    End Sub

    Private Sub miCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCheckForUpdates.Click
        ' Uses the same Major.Minor.Build suffix as the jump list's update link, for example 1.2.3
        ' for version 1.2.3.4.
        Dim Version As String = String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
        Dim link As String = "http://www.ribbon-editor.example/index.php/RibbonEditor/Version/"
        ' The default browser is started with the URL, as the jump list's links do: Mono opens no
        ' URL handed to Process.Start alone. With no browser registered, the URL is handed over.
        Dim browser As String = CStr(Me._GetDefaultBrowser())
        ' File.Exists guards the browser path: a registry value that did not parse to an existing
        ' file, such as Not from the Not Found default, leads to the plain URL call instead.
        If IO.File.Exists(browser) Then Process.Start(browser, link & Version) Else Process.Start(link & Version)
    End Sub

    Private Sub miAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAbout.Click
        ' frmAbout is used through its VB default instance and shown modally over this window.
        frmAbout.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Opens dropped files in order. A path of an accepted format that exists opens in a docked
    ''' window and is recorded as recent, and an unaccepted path only reports an error while the
    ''' loop goes on. A missing path ends the loop whichever answer is given, so for a, b and c with
    ''' b missing, a opens, b prompts and c is never tried.
    ''' </summary>
    Private Sub _OpenDragFiles(ByVal fileNames() As String)
        ' This can open several files...
        For Each filename As String In fileNames
            '
            ' Is this file a valid file for the open document?...
            '
            If _IsValidDocument(filename) Then
                ' Simple checking...
                If (System.IO.File.Exists(filename) = False) Then
                    ' Yes drops the missing path from the saved list before the loop stops; No
                    ' stops without changing the list.
                    If MessageBox.Show(My.Resources.idsFileNotFound, My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim opts As New Options.File.General
                        opts.Read()
                        opts.RecentFiles.Remove(filename)
                        opts.Write()

                        Me.ReadRecentFiles()
                        Exit For
                    Else
                        Exit For
                    End If
                End If

                ' Get a reference to the parent window docking...
                Dim documentWindow As New frmDocumentParent(filename)
                documentWindow.Show(Me.dckPanel)

                ' Store the file location...
                Me.AddToRecent(filename)
            Else
                MessageBox.Show("'" & filename & "' is not a recognized file format.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same rules as the array overload, but takes the read-only collection that
    ''' My.Application.CommandLineArgs gives at start.
    ''' </summary>
    Private Sub _OpenDragFiles(ByVal fileNames As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
        For Each filename As String In fileNames
            '
            ' Is this file a valid file for the open document?...
            '
            If _IsValidDocument(filename) Then
                ' Simple checking...
                If (System.IO.File.Exists(filename) = False) Then
                    If MessageBox.Show(My.Resources.idsFileNotFound, My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim opts As New Options.File.General
                        opts.Read()
                        opts.RecentFiles.Remove(filename)
                        opts.Write()

                        Me.ReadRecentFiles()
                    End If

                    ' Reached after either answer, so files listed after a missing one are not
                    ' opened.
                    Exit For
                End If

                ' Get a reference to the parent window docking...
                Dim documentWindow As New frmDocumentParent(filename)
                documentWindow.Show(Me.dckPanel)

                ' Store the file location...
                Me.AddToRecent(filename)
            Else
                MessageBox.Show("'" & filename & "' is not a recognized file format.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Next
    End Sub

    Private Sub dckPanel_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dckPanel.DragDrop
        ' FileDrop data is an array of full paths, one for each dropped item.
        Dim fileNames() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Me._OpenDragFiles(fileNames)
    End Sub

    Private Sub dckPanel_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dckPanel.DragEnter
        ' Only file drops get the Copy effect; with None the panel refuses the drop and DragDrop
        ' is not raised, so other data never reaches the cast in the DragDrop handler.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

End Class
