Imports ScintillaNet

Namespace Options
    ''' <summary>
    ''' Keeps the editor's syntax-highlighting styles for attributes, comments, strings and tags,
    ''' and stores them as config.style.xml in the per-user application data folder. Read calls
    ''' SetDefaultValues when the file is missing, and that call fills in built-in styles and writes
    ''' them. Read then loads the file into the four Style fields. Write serialises those fields,
    ''' and Refresh makes each open document's editor reapply its styles. The fields stay at default
    ''' empty values until Read or SetDefaultValues runs.
    ''' </summary>
    Public Class Styler : Implements Actions

        ''' <summary>
        ''' Style is a Structure, so each field holds its own value. Read and SetDefaultValues
        ''' change members in place, but GetStyle returns a copy whose changes never reach the
        ''' field.
        ''' </summary>
        Public AttributeStyle As Style
        Public CommentStyle As Style
        Public StringStyle As Style
        Public TagStyle As Style

        Public Enum SyntaxElements
            Attributes
            Comments
            Strings
            Tags
        End Enum

        ''' <summary>
        ''' One highlighting style. FontSize is kept as text, and Read and Write convert the Boolean
        ''' flags from and to "True" and "False". Nothing in this class assigns ForeColorName or
        ''' BackColorName.
        ''' </summary>
        Public Structure Style
            Public ForeColorName As String
            Public BackColorName As String
            Public ForeColor As Color
            Public BackColor As Color
            Public FontFamily As String
            Public FontSize As String
            Public FontBold As Boolean
            Public FontItalic As Boolean
            Public FontUnderline As Boolean
        End Structure

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim config_path As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                Dim config_version As String = My.Application.Info.Version.ToString
                config_path = config_path.Replace(config_version, "")
                Return config_path & "config.style.xml"
            End Get
        End Property

        ''' <summary>
        ''' Text starting with # is parsed as an HTML hex color, so "#FF0000" gives pure red. Any
        ''' other text goes to Color.FromName, which gives a zero-valued color instead of an error
        ''' for an unknown name. This accepts both forms that ColorTranslator.ToHtml produces in
        ''' Write.
        ''' </summary>
        Private Function _GetColor(ByVal ColorName As String) As Color
            If ColorName.StartsWith("#") Then
                Return ColorTranslator.FromHtml(ColorName)
            End If
            Return Color.FromName(ColorName)
        End Function

        ''' <summary>
        ''' Returns a copy of the chosen field. A value outside the four cases matches nothing, and
        ''' the function returns a default Style with empty colors and Nothing strings.
        ''' </summary>
        Public Function GetStyle(ByVal e As SyntaxElements) As Style
            Select Case e
                Case SyntaxElements.Attributes : Return AttributeStyle
                Case SyntaxElements.Comments : Return CommentStyle
                Case SyntaxElements.Strings : Return StringStyle
                Case SyntaxElements.Tags : Return TagStyle
            End Select
        End Function

        Public Sub Read() Implements Actions.Read
            ' Writing the defaults first gives the reader below a file to open on first run.
            If Not IO.File.Exists(ConfigFilePath) Then SetDefaultValues()

            Using xReader As Xml.XmlTextReader = New Xml.XmlTextReader(ConfigFilePath)
                ' With no resolver the reader does not fetch external DTDs or entities.
                xReader.XmlResolver = Nothing
                Dim xNodeType As Xml.XmlNodeType

                While xReader.Read
                    xNodeType = xReader.NodeType
                    ' Elements are matched by name only, whatever their nesting, and only elements
                    ' with attributes are examined. A missing attribute leaves that member at its
                    ' earlier value.
                    If xNodeType = Xml.XmlNodeType.Element AndAlso xReader.AttributeCount > 0 Then

                        If xReader.Name = "Attribute" Then
                            ' MoveToNextAttribute visits attributes in file order and returns
                            ' False after the last one, leaving the reader on that attribute.
                            ' Unknown attribute names are ignored.
                            While xReader.MoveToNextAttribute
                                Select Case xReader.Name
                                    Case "ForeColor" : AttributeStyle.ForeColor = _GetColor(xReader.Value)
                                    ' An empty BackColor keeps the current back color. Write emits
                                    ' an empty string for a default empty color, so such values
                                    ' are not parsed here.
                                    Case "BackColor" : If Not xReader.Value = "" Then AttributeStyle.BackColor = _GetColor(xReader.Value)
                                    Case "FontFamily" : AttributeStyle.FontFamily = xReader.Value
                                    ' The font size is stored as raw attribute text, with no
                                    ' number check.
                                    Case "FontSize" : AttributeStyle.FontSize = xReader.Value
                                    ' Boolean members take the attribute text by implicit
                                    ' conversion, so "True" or "False" load and other text throws
                                    ' InvalidCastException.
                                    Case "FontBold" : AttributeStyle.FontBold = xReader.Value
                                    Case "FontItalic" : AttributeStyle.FontItalic = xReader.Value
                                    Case "FontUnderline" : AttributeStyle.FontUnderline = xReader.Value
                                End Select
                            End While
                        End If
                        ' If the block above ran, the reader now sits on an attribute, so this
                        ' test compares that attribute's name. It still picks the right element
                        ' because no attribute is named Comment, String or Tag.
                        If xReader.Name = "Comment" Then
                            While xReader.MoveToNextAttribute
                                Select Case xReader.Name
                                    Case "ForeColor" : CommentStyle.ForeColor = _GetColor(xReader.Value)
                                    Case "BackColor" : If Not xReader.Value = "" Then CommentStyle.BackColor = _GetColor(xReader.Value)
                                    Case "FontFamily" : CommentStyle.FontFamily = xReader.Value
                                    Case "FontSize" : CommentStyle.FontSize = xReader.Value
                                    Case "FontBold" : CommentStyle.FontBold = xReader.Value
                                    Case "FontItalic" : CommentStyle.FontItalic = xReader.Value
                                    Case "FontUnderline" : CommentStyle.FontUnderline = xReader.Value
                                End Select
                            End While
                        End If
                        If xReader.Name = "String" Then
                            While xReader.MoveToNextAttribute
                                Select Case xReader.Name
                                    Case "ForeColor" : StringStyle.ForeColor = _GetColor(xReader.Value)
                                    Case "BackColor" : If Not xReader.Value = "" Then StringStyle.BackColor = _GetColor(xReader.Value)
                                    Case "FontFamily" : StringStyle.FontFamily = xReader.Value
                                    Case "FontSize" : StringStyle.FontSize = xReader.Value
                                    Case "FontBold" : StringStyle.FontBold = xReader.Value
                                    Case "FontItalic" : StringStyle.FontItalic = xReader.Value
                                    Case "FontUnderline" : StringStyle.FontUnderline = xReader.Value
                                End Select
                            End While
                        End If
                        If xReader.Name = "Tag" Then
                            While xReader.MoveToNextAttribute
                                Select Case xReader.Name
                                    Case "ForeColor" : TagStyle.ForeColor = _GetColor(xReader.Value)
                                    Case "BackColor" : If Not xReader.Value = "" Then TagStyle.BackColor = _GetColor(xReader.Value)
                                    Case "FontFamily" : TagStyle.FontFamily = xReader.Value
                                    Case "FontSize" : TagStyle.FontSize = xReader.Value
                                    Case "FontBold" : TagStyle.FontBold = xReader.Value
                                    Case "FontItalic" : TagStyle.FontItalic = xReader.Value
                                    Case "FontUnderline" : TagStyle.FontUnderline = xReader.Value
                                End Select
                            End While
                        End If
                    End If
                End While
            End Using
        End Sub

        Public Sub Refresh() Implements Actions.Refresh
            ' The typed loop variable casts each document in the main form's dock panel to
            ' frmDocumentParent, so every document must be of that type. Documents with no editor
            ' window are skipped.
            For Each f As frmDocumentParent In frmMain.dckPanel.Documents
                If Not f.EditorWindow Is Nothing Then f.EditorWindow.InitializeStyles()
            Next
        End Sub

        Public Sub Write() Implements Actions.Write
            ' UnicodeEncoding writes UTF-16 with a byte order mark, and the XML declaration names
            ' that encoding.
            Dim Unicode As New Text.UnicodeEncoding
            ' Opening the writer creates the file or replaces its contents.
            Dim xWriter As New Xml.XmlTextWriter(ConfigFilePath, Unicode)
            With xWriter
                .Formatting = Xml.Formatting.Indented
                .Indentation = 3
                .WriteStartDocument()
                ' The nesting is OfficeRibbonEditor, Editor, Syntax, then one element per style.
                ' Read checks only the innermost element names, so it never checks the wrapper
                ' elements.
                .WriteStartElement("OfficeRibbonEditor")
                    .WriteStartElement("Editor")
                        .WriteStartElement("Syntax")
                            .WriteStartElement("Attribute")
                                ' ToHtml writes named colors by name, so Color.Red gives "Red",
                                ' and writes other colors as #RRGGBB. A default empty color
                                ' becomes an empty string.
                                .WriteAttributeString("ForeColor", ColorTranslator.ToHtml(AttributeStyle.ForeColor))
                                .WriteAttributeString("BackColor", ColorTranslator.ToHtml(AttributeStyle.BackColor))
                                .WriteAttributeString("FontFamily", AttributeStyle.FontFamily)
                                ' FontSize is written as stored, and the Boolean members below
                                ' become "True" or "False" by implicit conversion, which matches
                                ' what Read parses.
                                .WriteAttributeString("FontSize", AttributeStyle.FontSize)
                                .WriteAttributeString("FontBold", AttributeStyle.FontBold)
                                .WriteAttributeString("FontItalic", AttributeStyle.FontItalic)
                                .WriteAttributeString("FontUnderline", AttributeStyle.FontUnderline)
                            .WriteEndElement()
                            .WriteStartElement("Comment")
                                .WriteAttributeString("ForeColor", ColorTranslator.ToHtml(CommentStyle.ForeColor))
                                .WriteAttributeString("BackColor", ColorTranslator.ToHtml(CommentStyle.BackColor))
                                .WriteAttributeString("FontFamily", CommentStyle.FontFamily)
                                .WriteAttributeString("FontSize", CommentStyle.FontSize)
                                .WriteAttributeString("FontBold", CommentStyle.FontBold)
                                .WriteAttributeString("FontItalic", CommentStyle.FontItalic)
                                .WriteAttributeString("FontUnderline", CommentStyle.FontUnderline)
                            .WriteEndElement()
                            .WriteStartElement("String")
                                .WriteAttributeString("ForeColor", ColorTranslator.ToHtml(StringStyle.ForeColor))
                                .WriteAttributeString("BackColor", ColorTranslator.ToHtml(StringStyle.BackColor))
                                .WriteAttributeString("FontFamily", StringStyle.FontFamily)
                                .WriteAttributeString("FontSize", StringStyle.FontSize)
                                .WriteAttributeString("FontBold", StringStyle.FontBold)
                                .WriteAttributeString("FontItalic", StringStyle.FontItalic)
                                .WriteAttributeString("FontUnderline", StringStyle.FontUnderline)
                            .WriteEndElement()
                            .WriteStartElement("Tag")
                                .WriteAttributeString("ForeColor", ColorTranslator.ToHtml(TagStyle.ForeColor))
                                .WriteAttributeString("BackColor", ColorTranslator.ToHtml(TagStyle.BackColor))
                                .WriteAttributeString("FontFamily", TagStyle.FontFamily)
                                .WriteAttributeString("FontSize", TagStyle.FontSize)
                                .WriteAttributeString("FontBold", TagStyle.FontBold)
                                .WriteAttributeString("FontItalic", TagStyle.FontItalic)
                                .WriteAttributeString("FontUnderline", TagStyle.FontUnderline)
                            .WriteEndElement()
                        .WriteEndElement()
                    .WriteEndElement()
                .WriteEndElement()
                ' Close writes the end of the document and releases the file.
                .Close()
            End With
        End Sub

        Public Sub SetDefaultValues()
            ' The defaults are Courier New at size 10 on white, with no bold, italic or underline,
            ' and with red attributes, green comments, blue strings and dark-red tags.
            AttributeStyle.ForeColor = Color.Red
            AttributeStyle.BackColor = Color.White
            AttributeStyle.FontFamily = "Courier New"
            AttributeStyle.FontSize = 10
            AttributeStyle.FontBold = False
            AttributeStyle.FontItalic = False
            AttributeStyle.FontUnderline = False

            CommentStyle.ForeColor = Color.Green
            CommentStyle.BackColor = Color.White
            CommentStyle.FontFamily = "Courier New"
            CommentStyle.FontSize = 10
            CommentStyle.FontBold = False
            CommentStyle.FontItalic = False
            CommentStyle.FontUnderline = False

            StringStyle.ForeColor = Color.Blue
            StringStyle.BackColor = Color.White
            StringStyle.FontFamily = "Courier New"
            StringStyle.FontSize = 10
            StringStyle.FontBold = False
            StringStyle.FontItalic = False
            StringStyle.FontUnderline = False

            TagStyle.ForeColor = Color.DarkRed
            TagStyle.BackColor = Color.White
            TagStyle.FontFamily = "Courier New"
            TagStyle.FontSize = 10
            TagStyle.FontBold = False
            TagStyle.FontItalic = False
            TagStyle.FontUnderline = False

            ' Because of this call, SetDefaultValues overwrites any saved styles, and Read has a
            ' file to open when it calls this for a missing file.
            Write()
        End Sub
    End Class
End Namespace
