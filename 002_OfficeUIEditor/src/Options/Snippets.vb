' Holds code snippets read from config.snippets.xml in the per-user application data folder. Read
' first copies the snippets file that sits beside the running executable over the user's copy. It
' then scans the file and appends one Snippet to the list behind Items for each Snippet element
' that carries attributes. Refresh and Write do nothing.
Namespace Options
    Public Class Snippets : Implements Actions

        Public Structure Snippet
            Public Type As String
            Public OfficeProduct As String
            Public ShortCut As String
            Public FullName As String
            Public RealCode As String
        End Structure

        ''' <summary>
        ''' Read only appends to this list and never clears it, so each call adds the file's
        ''' snippets again.
        ''' </summary>
        Private _Snippets As New List(Of Snippet)

        ''' <summary>
        ''' Returns the stored list itself, so changes made through Items change the snippets this
        ''' class holds.
        ''' </summary>
        Public ReadOnly Property Items() As List(Of Snippet)
            Get
                Return _Snippets
            End Get
        End Property

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim config_path As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                Dim config_version As String = My.Application.Info.Version.ToString
                config_path = config_path.Replace(config_version, "")
                Return config_path & "config.snippets.xml"
            End Get
        End Property

        Public Sub SetDefaultValues()
            Dim sInstallPath As String = IO.Path.GetDirectoryName(Process.GetCurrentProcess.MainModule.FileName)
            ' Passing True overwrites an existing user copy on every Read. The copy throws if the
            ' executable's folder has no config.snippets.xml.
            IO.File.Copy(sInstallPath & "\config.snippets.xml", ConfigFilePath, True)
        End Sub

        Public Sub Read() Implements Actions.Read
            SetDefaultValues()

            Using xReader As Xml.XmlTextReader = New Xml.XmlTextReader(ConfigFilePath)
                ' With no resolver the reader does not fetch external DTDs or entities that the
                ' file references.
                xReader.XmlResolver = Nothing
                Dim xNodeType As Xml.XmlNodeType

                While xReader.Read
                    xNodeType = xReader.NodeType
                    If xNodeType = Xml.XmlNodeType.Element AndAlso xReader.AttributeCount > 0 Then

                        If xReader.Name = "Snippet" Then
                            ' The attributes are read before ReadElementString, because that call
                            ' moves the reader past the element. The snippet code is the element's
                            ' trimmed text content, so the element must hold only text.
                            _Snippets.Add(New Snippet With { _
                                .Type = xReader.GetAttribute("Type"), _
                                .OfficeProduct = xReader.GetAttribute("OfficeProduct"), _
                                .ShortCut = xReader.GetAttribute("Shortcut"), _
                                .FullName = xReader.GetAttribute("FullName"), _
                                .RealCode = xReader.ReadElementString.Trim _
                            })
                        End If

                    End If
                End While
                xReader.Close()
            End Using
        End Sub

        Public Sub Refresh() Implements Actions.Refresh
        End Sub

        Public Sub Write() Implements Actions.Write
        End Sub

    End Class
End Namespace
