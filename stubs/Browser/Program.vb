' Stands in for the web browser that Help > Check for Updates starts with the version URL: it
' only appends the URL it is handed, one line per call, to urls.txt beside Browser.exe.
Module Program

    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "urls.txt"), String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
