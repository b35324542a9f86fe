''' <summary>
''' The main window as the program starts it, what its File menu opens, and full screen (J6, J7, J23).
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub J6_Start_ShowsTheMainWindowWithTheToolboxDockedAndTheRecentFilesMenu()
        ' The file is only put into the recent list and never opened; its full path is what the
        ' last item of the recent files menu must show.
        Dim recent As String = DocumentTests.NewFile("docx")
        ' A main window shown by an earlier test is closed, so that this start makes a new one.
        OfficeUIEditor.My.MyProject.Forms.frmMain.Close()
        ' The saved general options are read first so that writing them back keeps their other
        ' settings, with this file added before the start that reads them.
        Dim opts As New Options.File.General
        opts.Read()
        opts.RecentFiles.Write(recent)
        opts.Write()
        Dim seen As String = Nothing
        ' Run blocks in the message loop until the main window closes, so the checks happen from a
        ' timer half a second into that loop, which records what is shown and closes the window to
        ' let Run return.
        Dim t As New Timer() With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim main As frmMain = OfficeUIEditor.My.MyProject.Forms.frmMain
                               ' The four observed values are joined with "|" so one assertion
                               ' compares them all.
                               seen = String.Join("|", main.Visible, main.ToolboxWindow.DockState, main.miRecentFiles.DropDownItems.Cast(Of ToolStripItem)().Last().Text, main.miAbout.Text)
                               main.Close()
                           End Sub
        t.Start()
        ' As the start command does: My.Application runs with the command line and makes frmMain.
        UI.SetCommandLine()
        ' Run is reached by reflection on the base type and invoked with an empty argument array;
        ' it returns only once the main window has closed.
        GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("Run").Invoke(OfficeUIEditor.My.MyProject.Application, {New String() {}})
        Assert.Equal("True|DockLeft|" & recent & "|&About Office UI Editor", seen)
    End Sub

    <Theory>
    <InlineData("miExcel2007File", "xlsx", "Excel 2007")>
    <InlineData("miExcel2010File", "xlsm", "Excel 2010")>
    <InlineData("miPowerPoint2007File", "pptx", "PowerPoint 2007")>
    <InlineData("miPowerPoint2010File", "pptm", "PowerPoint 2010")>
    <InlineData("miWord2007File", "docx", "Word 2007")>
    <InlineData("miWord2010File", "docm", "Word 2010")>
    Public Sub J7_NewFile_CreateDialog_FileGeneratedAndOpenedInADocumentWindow(item As String, ext As String, kind As String)
        Dim main As frmMain = UI.MainForm()
        ' A fresh name in the temp folder with the case's extension, so each run creates a new
        ' file.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & ext)
        Dim title As String = Nothing
        ' The answer records the create dialog's title before it types the path and accepts.
        UI.Answer(Sub(f)
                      title = f.Text
                      UI.FileName(file)(f)
                  End Sub)
        ' The menu item is a non-public property, so the one named by the case is read by
        ' reflection and clicked.
        CType(GetType(frmMain).GetProperty(item, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(main), ToolStripItem).PerformClick()
        ' Lets the new document window open before it is inspected.
        UI.Pump()
        Assert.Equal("Create a Microsoft " & kind & " File", title)
        ' The new window is the active document; its outline shows the file name at the root and
        ' the CustomUI Parts node beneath it.
        Dim wnd As frmDocumentParent = CType(main.dckPanel.ActiveDocument, frmDocumentParent)
        Assert.Equal(file, wnd.Package.FileName)
        Assert.Equal(Path.GetFileName(file), wnd.Explorer.tvOutline.Nodes(0).Text)
        Assert.Equal("CustomUI Parts", wnd.Explorer.tvOutline.Nodes(0).Nodes(0).Text)
        ' The window is closed before the package is opened again for reading from disk.
        wnd.Close()
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            ' A well-formed package has exactly one package-level officeDocument relationship,
            ' naming its main part.
            Assert.Single(pkg.GetRelationshipsByType("http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"))
        End Using
    End Sub

    <Fact>
    Public Sub J23_FullScreen_F11TwiceRestoresTheWindow()
        Dim main As frmMain = UI.MainForm()
        ' The state and size before full screen are kept so the second F11 can be checked to
        ' restore them.
        Dim state As FormWindowState = main.WindowState
        Dim size As Size = main.Size
        F11(main)
        Assert.Equal({"None", "False"}, {main.FormBorderStyle.ToString(), main.msAppBar.Visible.ToString()})
        F11(main)
        Assert.Equal({"Sizable", "True", state.ToString(), size.ToString()}, {main.FormBorderStyle.ToString(), main.msAppBar.Visible.ToString(), main.WindowState.ToString(), main.Size.ToString()})
    End Sub

    ''' <summary>
    ''' F11 pressed on the main window: the form hands the key to its menu's shortcuts.
    ''' </summary>
    Private Shared Sub F11(main As frmMain)
        ' ProcessCmdKey is protected, so it is called by reflection with a key message built for
        ' the window's handle and carrying F11, the path a key press takes to the menu's shortcut
        ' keys.
        GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {Message.Create(main.Handle, &H100, New IntPtr(Keys.F11), IntPtr.Zero), Keys.F11})
        ' Half a second of pumping lets work posted by the toggle finish before the checks.
        UI.Pump(500)
    End Sub

End Class
