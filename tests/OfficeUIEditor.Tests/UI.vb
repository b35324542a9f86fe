''' <summary>
''' Drives the editor's windows from a test as a user would: answers the modal dialogs the code
''' shows (message boxes, Mono's file dialogs) and shows the main window the way the program does.
''' </summary>
Friend Module UI

    ''' <summary>
    ''' Answers, in order, the next modal windows that open: each answer gets the window once.
    ''' The answers run from a timer inside the modal loop of the call under test; stopping the
    ''' timer returned drops the answers not given.
    ''' </summary>
    Friend Function Answer(ParamArray answers() As Action(Of Form)) As Timer
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim t As New Timer() With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim modal As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not known.Contains(f))
                               If modal Is Nothing Then Return
                               known.Add(modal)
                               queue.Dequeue()(modal)
                               If queue.Count = 0 Then t.Stop() : t.Dispose()
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' An answer that clicks the dialog's button with this text ("Yes", "No", "OK", "Cancel").
    ''' </summary>
    Friend Function Click(ByVal buttonText As String) As Action(Of Form)
        Return Sub(f) Controls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = buttonText).PerformClick()
    End Function

    ''' <summary>
    ''' An answer that types a file name into Mono's open or save dialog and accepts it.
    ''' </summary>
    Friend Function FileName(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Controls(f).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Controls(f).OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Every control inside c, depth first.
    ''' </summary>
    Friend Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Controls(k)))
    End Function

    ''' <summary>
    ''' Runs the message loop for a while, so that timers and posted events run.
    ''' </summary>
    Friend Sub Pump(Optional ByVal ms As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Sets what My.Application.CommandLineArgs returns, as the program's own command line would.
    ''' </summary>
    Friend Sub SetCommandLine(ParamArray args() As String)
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(OfficeUIEditor.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)(args))
    End Sub

    ''' <summary>
    ''' The main window (the program's default instance), shown with an empty command line.
    ''' </summary>
    Friend Function MainForm() As frmMain
        Dim main As frmMain = OfficeUIEditor.My.MyProject.Forms.frmMain
        If Not main.Visible Then
            SetCommandLine()
            main.Show()
            Pump()
        End If
        Return main
    End Function

End Module
