' Keeps the editor's general settings and the recent-file list together in one XML file beside the
' executable. The settings are two persistence flags and how many recent files to keep. Read loads
' the flags from the Persistence and RecentFiles elements, then lets the nested oRecentFiles
' collect File entries from the same file. When the file is missing, SetDefaultValues first
' creates it through Write. Callers change the list in memory through RecentFiles and must call
' Write to save it, and Write trims the list before rewriting the whole file.
Option Strict On
Option Explicit On
Imports System.IO
Imports System.Text

Namespace Options.File

    Public Class General
        Implements Actions


        ''' <summary>
        ''' Built from ConfigFilePath, so the list reads the same file as the settings; that
        ''' property depends only on the executable's folder, so it can be used during field setup.
        ''' </summary>
        Public RecentFiles As New oRecentFiles(ConfigFilePath)
        Public Class oRecentFiles

            Private _ConfigFile As String
            Private _RecentFilesList As List(Of String)

            Public ReadOnly Property RecentFilesList() As List(Of String)
                Get
                    Return _RecentFilesList
                End Get
            End Property

            Public Sub New(ByVal ConfigFile As String)
                _ConfigFile = ConfigFile
                _RecentFilesList = New List(Of String)
            End Sub

            Public Sub Read()
                If System.IO.File.Exists(_ConfigFile) Then
                    ' With no resolver, external references in the file are not fetched while
                    ' reading.
                    Using reader As Xml.XmlReader = New Xml.XmlTextReader(_ConfigFile) With {.XmlResolver = Nothing}
                        Do While reader.Read
                            Select Case reader.NodeType
                                Case Xml.XmlNodeType.Element
                                    If reader.AttributeCount > 0 Then

                                        ' Every File element at any depth adds its name value, and
                                        ' duplicates found in the file are added as they are.
                                        If reader.Name = "File" Then

                                            Do While reader.MoveToNextAttribute()
                                                Select Case reader.Name
                                                    Case "name"
                                                        _RecentFilesList.Add(reader.Value)

                                                End Select
                                            Loop

                                        End If
                                    End If

                            End Select
                        Loop
                    End Using
                End If
            End Sub

            ''' <summary>
            ''' Changes the list in memory only; a file already listed moves to the end, and nothing
            ''' is saved until General.Write runs.
            ''' </summary>
            Public Sub Write(ByVal strFile As String)
                ' List.Remove drops only the first match; after it the path sits at the end, the
                ' side General.Write keeps when trimming.
                _RecentFilesList.Remove(strFile)
                _RecentFilesList.Add(strFile)

            End Sub

            Public Sub Remove(ByVal strFile As String)
                ' A path not in the list is ignored.
                _RecentFilesList.Remove(strFile)

            End Sub


        End Class
        Private _applicationPersistence As Boolean
        Private _dockingPersistence As Boolean
        Private _RecentFilesAllowed As Int32

        Public Property ApplicationPersistence() As Boolean
            Get
                Return _applicationPersistence
            End Get
            Set(ByVal value As Boolean)
                _applicationPersistence = value
            End Set
        End Property
        Public Property DockingPersistence() As Boolean
            Get
                Return _dockingPersistence
            End Get
            Set(ByVal value As Boolean)
                _dockingPersistence = value
            End Set
        End Property
        Public Property RecentFilesAllowed() As Int32
            Get
                Return _RecentFilesAllowed
            End Get
            Set(ByVal value As Int32)
                _RecentFilesAllowed = value
            End Set
        End Property
        Public ReadOnly Property RecentFilesList() As List(Of String)
            Get
                ' Hands out the same list object that oRecentFiles holds, so changes made by
                ' callers are what Write trims and saves.
                Return RecentFiles.RecentFilesList
            End Get
        End Property
        Public ReadOnly Property ConfigFilePath() As String Implements Actions.ConfigFilePath
            Get
                ' A trailing backslash is added, so the file lands directly in the executable's
                ' folder.
                Dim strFilePath As String = My.Application.Info.DirectoryPath + "\"

                Return strFilePath + "config.general.xml"
            End Get
        End Property
        Public Sub SetDefaultValues() Implements Actions.SetDefaultValues
            _applicationPersistence = False
            _dockingPersistence = False
            _RecentFilesAllowed = 6
            ' Persists the defaults at once, creating the file along with whatever recent list is
            ' in memory.
            Write()

        End Sub
        Public Sub Read() Implements Actions.Read
            ' Defaults are written first, so the reader below has a file to open.
            If Not System.IO.File.Exists(ConfigFilePath) Then
                SetDefaultValues()
            End If

            Using reader As Xml.XmlReader = New Xml.XmlTextReader(ConfigFilePath) With {.XmlResolver = Nothing}
                Do While reader.Read
                    Select Case reader.NodeType
                        Case Xml.XmlNodeType.Element
                            If reader.AttributeCount > 0 Then

                                If reader.Name = "Persistence" Then

                                    Do While reader.MoveToNextAttribute()
                                        Select Case reader.Name
                                            Case "application"
                                                ' Write stores these as True or False through CStr,
                                                ' which CBool reads back; other text makes CBool
                                                ' throw.
                                                _applicationPersistence = CBool(reader.Value)
                                            Case "docking"
                                                _dockingPersistence = CBool(reader.Value)

                                        End Select
                                    Loop

                                End If
                                If reader.Name = "RecentFiles" Then

                                    Do While reader.MoveToNextAttribute()
                                        Select Case reader.Name
                                            Case "filesAllowed"
                                                ' Write keeps this many of the newest recent files.
                                                _RecentFilesAllowed = CInt(reader.Value)

                                        End Select
                                    Loop

                                End If
                            End If

                    End Select
                Loop
            End Using
            ' Entries are appended to the in-memory list, which is not cleared first, so a second
            ' Read adds them again.
            RecentFiles.Read()

        End Sub
        ''' <summary>
        ''' Left empty, so calling it changes no state.
        ''' </summary>
        Public Sub Refresh() Implements Actions.Refresh

        End Sub
        Public Sub Write() Implements Actions.Write
            Dim encoding As UnicodeEncoding = New UnicodeEncoding
            ' Opening the writer replaces the existing file, so every call rewrites all settings
            ' and the whole list; the text is UTF-16 as set by UnicodeEncoding.
            Dim writer As Xml.XmlTextWriter = New Xml.XmlTextWriter(ConfigFilePath, encoding)
            writer.Formatting = Xml.Formatting.Indented
            writer.Indentation = 3
            writer.WriteStartDocument()
            writer.WriteStartElement("OfficeRibbonEditor")
            writer.WriteStartElement("General")
            writer.WriteStartElement("Persistence")
            writer.WriteAttributeString("application", CStr(_applicationPersistence))
            writer.WriteAttributeString("docking", CStr(_dockingPersistence))
            writer.WriteEndElement()
            writer.WriteStartElement("RecentFiles")
            writer.WriteAttributeString("filesAllowed", CStr(_RecentFilesAllowed))
            writer.WriteEndElement()
            writer.WriteStartElement("RecentFilesList")
            ' Only the newest RecentFilesAllowed files are kept, the oldest going first.
            While RecentFiles.RecentFilesList.Count > _RecentFilesAllowed
                ' For example, eight entries with six allowed lose indices 0 and 1 over two
                ' passes; an allowance of 0 empties the list, and the list in memory stays trimmed
                ' afterwards.
                RecentFiles.RecentFilesList.RemoveAt(0)
            End While
            ' An empty list still leaves an empty RecentFilesList element, which Read passes over.
            If RecentFiles.RecentFilesList.Count > 0 Then
                For Each strFile As String In RecentFiles.RecentFilesList
                    writer.WriteStartElement("File")
                    writer.WriteAttributeString("name", strFile)
                    writer.WriteEndElement()

                Next

            End If
            ' Closes RecentFilesList, General and OfficeRibbonEditor, the reverse of the order
            ' they were opened.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            ' Close flushes the buffered XML and releases the file so later reads can open it.
            writer.Close()
        End Sub
    End Class
End Namespace
