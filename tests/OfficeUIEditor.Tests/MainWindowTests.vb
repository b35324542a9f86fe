''' <summary>
''' The main window as the program starts it, and what its File menu opens (J6, J7).
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub J6_Start_ShowsTheMainWindowWithTheToolboxDockedAndTheRecentFilesMenu()
        Dim recent As String = DocumentTests.NewFile("docx")
        Dim opts As New Options.File.General
        opts.Read()
        opts.RecentFiles.Write(recent)
        opts.Write()
        Dim seen As String = Nothing
        Dim t As New Timer() With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim main As frmMain = OfficeUIEditor.My.MyProject.Forms.frmMain
                               seen = String.Join("|", main.Visible, main.ToolboxWindow.DockState, main.miRecentFiles.DropDownItems.Cast(Of ToolStripItem)().Last().Text, main.miAbout.Text)
                               main.Close()
                           End Sub
        t.Start()
        ' As the start command does: My.Application runs with the command line and makes frmMain.
        UI.SetCommandLine()
        GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("Run").Invoke(OfficeUIEditor.My.MyProject.Application, {New String() {}})
        Assert.Equal("True|DockLeft|" & recent & "|&About Office UI Editor", seen)
    End Sub

    <Fact>
    Public Sub J7_NewWord2010File_IsGeneratedAndOpenedInADocumentWindow()
        Dim main As frmMain = UI.MainForm()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        UI.Answer(UI.FileName(file))
        main.miWord2010File.PerformClick()
        UI.Pump()
        Dim wnd As frmDocumentParent = CType(main.dckPanel.ActiveDocument, frmDocumentParent)
        Assert.Equal(file, wnd.Package.FileName)
        Assert.Equal(Path.GetFileName(file), wnd.Explorer.tvOutline.Nodes(0).Text)
        wnd.Close()
    End Sub

End Class
