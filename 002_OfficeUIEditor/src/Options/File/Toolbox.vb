' Loads the code snippets listed in config.toolbox.xml in the program folder into a list exposed
' through Snippets. Each Snippet element supplies four text attributes, and its text content is
' the code itself. Read appends one Snippet for each such element. The other Actions members do no
' work here, so this file is only ever read.
Namespace Options.File

    Public Class Toolbox
        Implements Actions

#Region "Variables"

        ''' <summary>
        ''' Filled only by Read. Nothing clears it, so each call to Read appends the file's snippets
        ''' again.
        ''' </summary>
        Private _Snippets As New List(Of Snippet)

#End Region

#Region "Structures"

        Public Structure Snippet

            Public Type As String
            Public OfficeProduct As String
            Public ShortCut As String
            Public FullName As String
            Public RealCode As String

        End Structure

#End Region


#Region "Properties"

        ''' <summary>
        ''' Returns the list itself, not a copy, so a caller that adds or removes entries changes
        ''' what every other user sees.
        ''' </summary>
        Public ReadOnly Property Snippets() As List(Of Snippet)
            Get
                Return _Snippets
            End Get

        End Property

#End Region

#Region "Config file path"

        Public ReadOnly Property ConfigFilePath() As String Implements Actions.ConfigFilePath
            Get
                Dim FilePath As String = My.Application.Info.DirectoryPath + "\"
                Return FilePath + "config.toolbox.xml"
            End Get
        End Property

#End Region

#Region "Set default values"

        Public Sub SetDefaultValues() Implements Actions.SetDefaultValues

            ' Not used.

        End Sub

#End Region


#Region "Read"

        Public Sub Read() Implements Actions.Read

            Dim newSnippet As Snippet

            Me.SetDefaultValues()

            If System.IO.File.Exists(Me.ConfigFilePath) Then

                Using _XmlRead As New System.Xml.XmlTextReader(Me.ConfigFilePath)

                    _XmlRead.XmlResolver = Nothing

                    While (_XmlRead.Read())

                        Select Case _XmlRead.NodeType

                            Case Xml.XmlNodeType.Element

                                ' Only Snippet elements that carry attributes count. A missing
                                ' attribute leaves its member Nothing, and the "Shortcut" lookup
                                ' is case-sensitive.
                                If _XmlRead.AttributeCount > 0 AndAlso _XmlRead.Name = "Snippet" Then

                                    newSnippet = New Snippet

                                    newSnippet.Type = _XmlRead.GetAttribute("Type")
                                    newSnippet.OfficeProduct = _XmlRead.GetAttribute("OfficeProduct")
                                    newSnippet.ShortCut = _XmlRead.GetAttribute("Shortcut")
                                    newSnippet.FullName = _XmlRead.GetAttribute("FullName")
                                    ' ReadElementString takes the element's text and moves past
                                    ' its end tag, and Trim drops the surrounding line breaks and
                                    ' indentation. An element that has child elements instead of
                                    ' plain text throws.
                                    newSnippet.RealCode = _XmlRead.ReadElementString.Trim

                                    _Snippets.Add(newSnippet)

                                End If

                        End Select

                    End While
                    _XmlRead.Close()

                End Using

            Else

                MessageBox.Show("The file 'config.toolbox.xml' is missing.")

            End If

        End Sub

#End Region

#Region "Refresh"
        Public Sub Refresh() Implements Actions.Refresh

            ' No refresh needed

        End Sub
#End Region

#Region "Write"
        Public Sub Write() Implements Actions.Write

            ' Not used.

        End Sub

#End Region

    End Class

End Namespace
