' Saves and restores the main form's size and position as text in config.application.xml in the
' per-user application data folder, and leaves the text format to RestoreFormPosition. Read
' applies the stored text only when the file exists. Write skips writing when RestoreFormPosition
' returns Nothing, which leaves any earlier file as it was. Refresh does nothing.
Namespace Options
    Public Class WindowPositions

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim config_path As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                Dim config_version As String = My.Application.Info.Version.ToString
                config_path = config_path.Replace(config_version, "")
                Return config_path & "config.application.xml"
            End Get
        End Property

        Public Sub Read(ByVal frm As OfficeUIEditor.frmMain)
            If IO.File.Exists(ConfigFilePath) Then
                Using sr As IO.StreamReader = New IO.StreamReader(ConfigFilePath)
                    Dim settings As String = sr.ReadToEnd
                    RestoreFormPosition.GeometryFromString(settings, frm)
                End Using
            End If
        End Sub

        Public Sub Refresh()
        End Sub

        Public Sub Write(ByVal frm As OfficeUIEditor.frmMain)
            Dim sGeometry As String = RestoreFormPosition.GeometryToString(frm)
            If sGeometry Is Nothing Then Exit Sub

            ' Passing False replaces the file's contents instead of appending to them.
            Using sw As IO.StreamWriter = New IO.StreamWriter(ConfigFilePath, False)
                sw.Write(sGeometry)
            End Using
        End Sub

    End Class
End Namespace
