''' <summary>
''' Tools > Options and what the main window keeps on close: settings, window position, docking
''' layout, jump list (J26 to J28); Help > Check for Updates and About (J29).
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' The folder of the program's assembly, which holds the config files and the jump list file
    ''' the tests read.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)

    ''' <summary>
    ''' Runs body, then puts back the config files beside the program as they were before it.
    ''' </summary>
    Private Shared Sub KeepingConfig(ByVal body As Action)
        ' Each of the five config files is kept as bytes, or as Nothing when it does not exist, so
        ' that restoring deletes any file the body created.
        Dim names() As String = {"general", "editor", "style", "application.persistence", "dockpanel.persistence"}
        Dim files() As String = names.Select(Function(n) Path.Combine(Folder, "config." & n & ".xml")).ToArray()
        Dim saved As Byte()() = files.Select(Function(f) If(File.Exists(f), File.ReadAllBytes(f), Nothing)).ToArray()
        ' The Finally restores the files even when an assertion inside body fails, so a failing
        ' test leaves no settings for later tests.
        Try
            body()
        Finally
            For i As Integer = 0 To files.Length - 1
                If saved(i) Is Nothing Then File.Delete(files(i)) Else File.WriteAllBytes(files(i), saved(i))
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Opens Tools > Options and lets use act on the dialog; use must close it.
    ''' </summary>
    Private Shared Sub WithOptions(ByVal use As Action(Of frmOptions))
        ' The answer is armed before the click because the click shows the dialog modally and
        ' returns only once the dialog closes.
        UI.Answer(Sub(f) use(CType(f, frmOptions)))
        UI.MainForm().miOptions.PerformClick()
    End Sub

    <Fact>
    Public Sub J26_OptionsOK_WritesTheFilesAndRefreshesOpenEditors_NewEditorsAndTheDialogKeepThem()
        KeepingConfig(
            Sub()
                ' The first installed family is used, so the font set in the dialog is one this
                ' machine has.
                Dim family As String = New Drawing.Text.InstalledFontCollection().Families.First().Name
                ' A part is open before the dialog so that the refresh of an editor already open
                ' can be checked.
                Dim wnd As frmDocumentParent = ToolboxTests.OpenPart(XMLParts.RibbonX14)
                WithOptions(Sub(o)
                                o.chkShowLineNumbers.Checked = False
                                o.rbManualValidation.Checked = True
                                ' Tab 2 is the style page, and style 3 is the one whose font shows
                                ' in the editor as HTML.TAG; Save Style keeps the font change
                                ' before OK writes it.
                                o.TabControl1.SelectedIndex = 2
                                o.cboStyles.SelectedIndex = 3
                                o.cboFontFamilies.Text = family
                                o.chkFontBold.Checked = True
                                o.btnSaveStyle.PerformClick()
                                o.btnOK.PerformClick()
                            End Sub)
                ' Margin 0 at width zero shows line numbers were turned off in the editor that was
                ' already open.
                Assert.Equal(0, wnd.Editor.Margins(0).Width)
                Assert.Equal(family & " True", wnd.Editor.Styles("HTML.TAG").FontName & " " & wnd.Editor.Styles("HTML.TAG").Bold.ToString())
                wnd.Close()

                ' A new editor window takes them: no line numbers, and Save keeps invalid XML unvalidated.
                wnd = ToolboxTests.OpenPart(XMLParts.RibbonX14)
                Assert.Equal(0, wnd.Editor.Margins(0).Width)
                ' With manual validation Save must succeed on this unknown element, and the stored
                ' part must equal the editor text exactly.
                wnd.Editor.Text = "<customUI><nonsense/></customUI>"
                Assert.True(wnd.Save())
                Assert.Equal(wnd.Editor.Text, wnd.Package.GetPart(Part.CustomUIParts.RibbonX14).ReadCustomUI())
                wnd.Close()

                Dim seen As String = Nothing
                WithOptions(Sub(o)
                                ' Style 3 is selected again before reading the font controls,
                                ' which show the selected style's settings.
                                o.cboStyles.SelectedIndex = 3
                                seen = String.Join("|", o.chkShowLineNumbers.Checked, o.rbManualValidation.Checked, o.cboFontFamilies.Text, o.chkFontBold.Checked)
                                ' Cancel, so this check writes nothing.
                                o.btnCancel.PerformClick()
                            End Sub)
                Assert.Equal("False|True|" & family & "|True", seen)
            End Sub)
    End Sub

    <Fact>
    Public Sub J26_OptionsCancel_IsForgottenOnReopening_ApplyKeepsTheRecentList_ResetRestoresTheStyles()
        KeepingConfig(
            Sub()
                Dim main As frmMain = UI.MainForm()
                ' A recent entry is added through the main window so the recent list Apply must
                ' keep is not empty.
                main.AddToRecent(DocumentTests.NewFile("docx"))
                ' Starting values are written straight to the files rather than through the
                ' dialog: line numbers off and a blue tag colour.
                Dim editor As New Options.File.Editor
                editor.Read()
                editor.MarginLineNumbers = 0
                editor.Write()
                Dim styler As New Options.File.Styler
                styler.Read()
                styler.TagStyle.ForeColor = Color.Blue
                styler.Write()
                ' The recent list as stored now, to compare with the file after Apply.
                Dim general As New Options.File.General
                general.Read()

                ' Checking the box and cancelling must leave the stored setting off, as the next
                ' opening shows.
                WithOptions(Sub(o)
                                o.chkShowLineNumbers.Checked = True
                                o.btnCancel.PerformClick()
                            End Sub)
                Dim seen As New List(Of Object)
                WithOptions(Sub(o)
                                seen.Add(o.chkShowLineNumbers.Checked)
                                ' Apply writes the options while the dialog stays open; the recent
                                ' list in the general file must come through unchanged.
                                o.btnApply.PerformClick()
                                o.TabControl1.SelectedIndex = 2
                                o.cboStyles.SelectedIndex = 3
                                seen.Add(o.pbForeColor.BackColor)
                                ' Reset puts the tag style back to dark red in the dialog.
                                o.btnResetStyle.PerformClick()
                                seen.Add(o.pbForeColor.BackColor)
                                ' Cancelling after Reset still leaves dark red in the styles file,
                                ' so Reset writes the style without waiting for OK.
                                o.btnCancel.PerformClick()
                            End Sub)
                ' In order: the checkbox after Cancel, the tag colour before Reset, and after it.
                Assert.Equal(New Object() {False, Color.Blue, Color.DarkRed}, seen)
                Dim after As New Options.File.General
                after.Read()
                Assert.Equal(general.RecentFilesList, after.RecentFilesList)
                styler.Read()
                Assert.Equal(Color.DarkRed, styler.TagStyle.ForeColor)
            End Sub)
    End Sub

    <Fact>
    Public Sub J27_J28_Close_SavesPositionDockingAndJumpList_StartRestoresPositionAndDocking()
        KeepingConfig(
            Sub()
                Dim recent As String = DocumentTests.NewFile("docx")
                Dim opts As New Options.File.General
                opts.Read()
                ' Both persistence options are on so that closing saves the window and the docking
                ' layout; the recent entry gives the jump list a file line.
                opts.ApplicationPersistence = True
                opts.DockingPersistence = True
                opts.RecentFiles.Write(recent)
                opts.Write()
                Dim main As frmMain = UI.MainForm()
                ' The toolbox window exists only once shown, so View > Toolbox is clicked if it is
                ' not there yet.
                If main.ToolboxWindow Is Nothing Then main.miViewToolbox.PerformClick()
                main.ToolboxWindow.DockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
                main.Location = New Point(40, 30)
                main.Size = New Size(900, 650)
                ' Closing writes the jump list file, which is read before the next window can
                ' write it again.
                main.Close()
                Dim jumpList As String = File.ReadAllText(Path.Combine(Folder, "jumplist.txt"))

                ' After Close the default instance is a new form, so MainForm shows a fresh window
                ' that reads the saved position and layout.
                main = UI.MainForm()
                Dim seen As String = String.Join("|", main.Location, main.Size, main.ToolboxWindow.DockState)
                main.Close()
                Assert.Equal("{X=40,Y=30}|{Width=900, Height=650}|DockRight", seen)
                Dim v As Version = GetType(frmMain).Assembly.GetName().Version
                Assert.Contains(Path.GetFileName(recent) & "|" & Process.GetCurrentProcess().MainModule.FileName & "|""" & recent & """", jumpList)
                Assert.Contains("[Tasks]" & Environment.NewLine & "Check for Updates|http://www.ribbon-editor.example/index.php/RibbonEditor/Version/" & v.ToString(3) & "|", jumpList)
                Assert.Contains("[URLs]" & Environment.NewLine & "Office Ribbon Editor Website|http://www.ribbon-editor.example/|", jumpList)
            End Sub)
    End Sub

    <Fact>
    Public Sub J29_CheckForUpdates_StartsTheRegisteredBrowserWithTheVersionUrl_AboutShowsTheProgram()
        Dim main As frmMain = UI.MainForm()
        Dim command As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\HTTP\shell\open\command", "", ""))
        ' Splitting on quotes takes element 1, the path inside the first pair: a command such as
        ' "C:\b\b.exe" %1 gives C:\b\b.exe, whose folder holds urls.txt.
        Dim urls As String = Path.Combine(Path.GetDirectoryName(command.Split(""""c)(1)), "urls.txt")
        Dim v As Version = GetType(frmMain).Assembly.GetName().Version
        ' Clicks Check for Updates and gives the URL that the browser then records.
        Dim checkForUpdates As Func(Of String) = Function()
                                                     ' The line count before the click, so the wait looks
                                                     ' for a new line rather than an old one.
                                                     Dim count As Integer = If(File.Exists(urls), File.ReadAllLines(urls).Length, 0)
                                                     main.miCheckForUpdates.PerformClick()
                                                     ' Polls up to 100 times at 100 ms, about ten
                                                     ' seconds, for the browser to add its line; after
                                                     ' that the last line is returned anyway.
                                                     For i As Integer = 1 To 100
                                                         If File.Exists(urls) AndAlso File.ReadAllLines(urls).Length > count Then Exit For
                                                         Threading.Thread.Sleep(100)
                                                     Next
                                                     Return File.ReadAllLines(urls).Last()
                                                 End Function
        Assert.Equal("http://www.ribbon-editor.example/index.php/RibbonEditor/Version/" & v.ToString(3), checkForUpdates())

        ' A browser registered without quotes is found too, and closing still builds the jump list.
        Dim key As String = "HKEY_CLASSES_ROOT\HTTP\shell\open\command"
        Try
            ' All quotes are removed from the registered command; command keeps the original for
            ' the Finally.
            Microsoft.Win32.Registry.SetValue(key, "", command.Replace("""", ""))
            Assert.Equal("http://www.ribbon-editor.example/index.php/RibbonEditor/Version/" & v.ToString(3), checkForUpdates())
            ' Close runs inside KeepingConfig so the settings that closing writes are put back
            ' afterwards.
            KeepingConfig(AddressOf main.Close)
            Assert.True(main.IsDisposed)
        Finally
            ' Put back whether or not the assertions pass, since the registry change outlasts the
            ' test.
            Microsoft.Win32.Registry.SetValue(key, "", command)
        End Try
        ' The main window was closed above, so a new one is shown for About.
        main = UI.MainForm()

        Dim about As String = Nothing
        UI.Answer(Sub(f)
                      Dim a As frmAbout = CType(f, frmAbout)
                      about = String.Join("|", a.Text, a.lblTitle.Text, a.lblVersion.Text, a.lblCopyright.Text, a.lblDescription.Text)
                      a.btnOK.PerformClick()
                  End Sub)
        main.miAbout.PerformClick()
        ' The version label shows all four parts, unlike the three in the update URL.
        Assert.Equal("About Office UI Editor|Office UI Editor|Version " & v.ToString() & "|Copyright © 2010|Edits the customUI (ribbon) parts and images of Office Open XML documents.", about)
    End Sub

End Class
