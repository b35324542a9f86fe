' Persists the code editor's settings as attributes in an XML file beside the executable, and
' loads autocomplete word lists from a second XML file in the same folder. Both classes implement
' Actions, which gives each a ConfigFilePath and Read, Write, Refresh and SetDefaultValues. For
' Editor, Read falls back to SetDefaultValues when the file is absent. That method assigns the
' defaults and calls Write, so Read then parses the file it just wrote. Refresh asks each open
' document's editor window to reinitialize its settings and autocomplete. Autocomplete only reads:
' each recognised element's text becomes one string property, and a missing file is reported in a
' message box.
Imports System.IO
Imports System.Xml
Imports System.Text

Namespace Options.File

    ''' <summary>
    ''' Every property is auto-implemented, so VB supplies a private backing field named with a
    ''' leading underscore, and the methods below use those fields directly. Values assigned through
    ''' the properties reach disk only when Write is called.
    ''' </summary>
    Public Class Editor : Implements Actions

        ''' <summary>
        ''' The caret values are stored as attributes of the Caret element. Integers and Booleans
        ''' are written through VB's string conversion and converted back the same way on read.
        ''' </summary>
        Public Property CaretBlinkRate As Integer
        Public Property CaretWidth As Integer
        ''' <summary>
        ''' Persisted by enum member name rather than by number, so the file stays readable.
        ''' </summary>
        Public Property CaretStyle As ScintillaNet.CaretStyle
        Public Property CaretHighlightLine As Boolean

        Public Property FoldingMarker As ScintillaNet.FoldMarkerScheme

        ''' <summary>
        ''' Stored as the linenumber, bookmarks and folding attributes of the Margins element.
        ''' </summary>
        Public Property MarginLineNumbers As Integer
        Public Property MarginBookmarks As Integer
        Public Property MarginFolding As Integer

        Public Property IndentationShowGuideLines As Boolean
        Public Property IndentationTabWidth As Integer
        Public Property IndentationEnableSmartIndent As Boolean

        ''' <summary>
        ''' Each flag maps to one attribute of the Autocomplete element. The attribute names must
        ''' match exactly between Read and Write, including the capital M in imageMso.
        ''' </summary>
        Public Property AutoCompleteIncludeImageMso As Boolean
        Public Property AutoCompleteIncludeNamingConventions As Boolean
        Public Property AutoCompleteIncludeCustomUIImages As Boolean

        Public Property AutoCompleteIncludeTabIdMso As Boolean
        Public Property AutoCompleteIncludeContextualTabIdMso As Boolean
        Public Property AutoCompleteIncludeGroupIdMso As Boolean

        ''' <summary>
        ''' Free text taken verbatim from the file. The default is "onsave", and Read applies no
        ''' check to the value.
        ''' </summary>
        Public Property ValidationType As String
        Public Property ShowValidationMarkers As Boolean

        Public ReadOnly Property ConfigFilePath() As String Implements Actions.ConfigFilePath
            Get
                ' Rebuilt on every access from the executable's folder, so the file always sits
                ' next to the application.
                Dim _FilePath As String = My.Application.Info.DirectoryPath & "\"
                Return _FilePath & "config.editor.xml"
            End Get
        End Property

        ' Writes the application default values to a new config file
        Public Sub SetDefaultValues() Implements Actions.SetDefaultValues

            ' These are the values used whenever no config file exists yet.
            Me._CaretBlinkRate = 530
            Me._CaretHighlightLine = False
            Me._CaretStyle = ScintillaNet.CaretStyle.Line
            Me._CaretWidth = 1

            Me._FoldingMarker = ScintillaNet.FoldMarkerScheme.BoxPlusMinus

            Me._MarginLineNumbers = 40
            Me._MarginBookmarks = 20
            Me._MarginFolding = 20

            Me._IndentationShowGuideLines = True
            Me._IndentationTabWidth = 5
            Me._IndentationEnableSmartIndent = True

            Me._AutoCompleteIncludeImageMso = False
            Me._AutoCompleteIncludeNamingConventions = False
            Me._AutoCompleteIncludeCustomUIImages = False
            Me._AutoCompleteIncludeTabIdMso = False
            Me._AutoCompleteIncludeContextualTabIdMso = False
            Me._AutoCompleteIncludeGroupIdMso = False

            Me._ValidationType = "onsave"
            Me._ShowValidationMarkers = False

            ' Persists the defaults at once, creating the file or overwriting any existing one.
            Me.Write()

        End Sub

        ' Reads the config file
        Public Sub Read() Implements Actions.Read

            ' A missing file is replaced by a freshly written default file, so the reader below
            ' always has something to open and simply parses the defaults back.
            If Not System.IO.File.Exists(Me.ConfigFilePath) Then
                Me.SetDefaultValues()
            End If

            ' Setting XmlResolver to Nothing stops external resources such as DTDs from being
            ' fetched. The Using block closes the file even if a conversion below throws.
            Using xml_doc As XmlReader = New XmlTextReader(Me.ConfigFilePath) With {.XmlResolver = Nothing}

                Do While (xml_doc.Read())
                    Dim xnode As XmlNodeType = xml_doc.NodeType

                    ' Only elements that carry attributes are examined. The OfficeRibbonEditor and
                    ' Editor wrappers have none and are skipped. The element's position is never
                    ' checked, so a Caret element anywhere in the document is read.
                    If (xnode = XmlNodeType.Element) AndAlso (xml_doc.AttributeCount > 0) Then

                        If xml_doc.Name = "Caret" Then
                            ' MoveToNextAttribute leaves the reader on the last attribute. Name
                            ' then holds an attribute name, so the later element-name checks in
                            ' this pass do not match, and the outer Read moves on to the next
                            ' node.
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "blinkrate"
                                        ' The string is converted to Integer implicitly. A
                                        ' non-numeric value throws an InvalidCastException, which
                                        ' ends Read with the fields read before it already
                                        ' updated.
                                        Me._CaretBlinkRate = xml_doc.Value
                                    Case "width"
                                        Me._CaretWidth = xml_doc.Value
                                    Case "style"
                                        ' Enum.Parse maps a member name such as "Line" back to its
                                        ' value. An unknown name throws an ArgumentException.
                                        Me._CaretStyle = System.Enum.Parse(GetType(ScintillaNet.CaretStyle), xml_doc.Value)
                                    Case "highlightline"
                                        ' Accepts the "True"/"False" text that Write produces.
                                        Me._CaretHighlightLine = xml_doc.Value
                                End Select
                            Loop
                        End If

                        If xml_doc.Name = "Folding" Then
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "marker"
                                        ' The fold scheme is restored by name, like the caret
                                        ' style.
                                        Me._FoldingMarker = System.Enum.Parse(GetType(ScintillaNet.FoldMarkerScheme), xml_doc.Value)
                                End Select
                            Loop
                        End If

                        If xml_doc.Name = "Margins" Then
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "linenumber"
                                        ' The same implicit integer conversion applies to all
                                        ' three margin widths.
                                        Me._MarginLineNumbers = xml_doc.Value
                                    Case "bookmarks"
                                        Me._MarginBookmarks = xml_doc.Value
                                    Case "folding"
                                        Me._MarginFolding = xml_doc.Value
                                End Select
                            Loop
                        End If

                        If xml_doc.Name = "Indentation" Then
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "showguidelines"
                                        Me._IndentationShowGuideLines = xml_doc.Value
                                    Case "tabwidth"
                                        Me._IndentationTabWidth = xml_doc.Value
                                    Case "smartindent"
                                        Me._IndentationEnableSmartIndent = xml_doc.Value
                                End Select
                            Loop
                        End If

                        ' The element name is "Autocomplete" with a lowercase c, matching what
                        ' Write emits.
                        If xml_doc.Name = "Autocomplete" Then
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "imageMso"
                                        Me._AutoCompleteIncludeImageMso = xml_doc.Value
                                    Case "namingconventions"
                                        Me._AutoCompleteIncludeNamingConventions = xml_doc.Value
                                    Case "customuiimages"
                                        Me._AutoCompleteIncludeCustomUIImages = xml_doc.Value
                                    Case "tabidmso"
                                        Me._AutoCompleteIncludeTabIdMso = xml_doc.Value
                                    Case "contextualtabidmso"
                                        Me._AutoCompleteIncludeContextualTabIdMso = xml_doc.Value
                                    Case "groupidmso"
                                        Me._AutoCompleteIncludeGroupIdMso = xml_doc.Value
                                End Select
                            Loop
                        End If

                        If xml_doc.Name = "Validation" Then
                            Do While xml_doc.MoveToNextAttribute()
                                Select Case xml_doc.Name
                                    Case "type"
                                        ' Any text is accepted here and not checked against known
                                        ' types.
                                        Me._ValidationType = xml_doc.Value
                                    Case "showvalidationmarkers"
                                        Me._ShowValidationMarkers = xml_doc.Value
                                End Select
                            Loop
                        End If

                    End If
                Loop
            End Using

        End Sub

        ' Refreshes controls to reflect the config file values
        Public Sub Refresh() Implements Actions.Refresh

            ' Each open document is cast to frmDocumentParent. Documents with no editor window are
            ' skipped.
            For Each win As frmDocumentParent In frmMain.dckPanel.Documents
                If win.EditorWindow IsNot Nothing Then
                    ' Settings are initialized before autocomplete, in this order for every
                    ' window.
                    win.EditorWindow.InitializeSettings()
                    win.EditorWindow.InitializeAutoComplete()
                End If
            Next

        End Sub

        ' Writes new config file using supplied values
        Public Sub Write() Implements Actions.Write

            ' UnicodeEncoding writes UTF-16 little-endian with a byte order mark, and the XML
            ' declaration names that encoding.
            Dim unicode As UnicodeEncoding = New UnicodeEncoding
            ' Creating the writer on the path creates the file or truncates an existing one.
            Dim xml_doc As XmlTextWriter = New XmlTextWriter(Me.ConfigFilePath, unicode)
            xml_doc.Formatting = Formatting.Indented
            ' Each nesting level is indented by three spaces.
            xml_doc.Indentation = 3
            xml_doc.WriteStartDocument() ' File Starts

            ' Organize By Category
            xml_doc.WriteStartElement("OfficeRibbonEditor")
            ' The layout is OfficeRibbonEditor, then Editor, then one element per category holding
            ' its values as attributes. Read relies on that last level being the only one with
            ' attributes.
            xml_doc.WriteStartElement("Editor")
            xml_doc.WriteStartElement("Caret")
            ' The Integer and Boolean arguments are converted to String by VB. For example, 530
            ' becomes "530" and True becomes "True", which Read converts back.
            xml_doc.WriteAttributeString("blinkrate", _CaretBlinkRate)
            xml_doc.WriteAttributeString("width", _CaretWidth)
            ' GetName stores the member name, for example "Line" for CaretStyle.Line, which is the
            ' form Read's Enum.Parse expects.
            xml_doc.WriteAttributeString("style", System.Enum.GetName(GetType(ScintillaNet.CaretStyle), _CaretStyle))
            xml_doc.WriteAttributeString("highlightline", _CaretHighlightLine)
            xml_doc.WriteEndElement()

            xml_doc.WriteStartElement("Folding")
            xml_doc.WriteAttributeString("marker", System.Enum.GetName(GetType(ScintillaNet.FoldMarkerScheme), _FoldingMarker))
            xml_doc.WriteEndElement()

            xml_doc.WriteStartElement("Margins")
            xml_doc.WriteAttributeString("linenumber", _MarginLineNumbers)
            xml_doc.WriteAttributeString("bookmarks", _MarginBookmarks)
            xml_doc.WriteAttributeString("folding", _MarginFolding)
            xml_doc.WriteEndElement()

            xml_doc.WriteStartElement("Indentation")
            xml_doc.WriteAttributeString("showguidelines", _IndentationShowGuideLines)
            xml_doc.WriteAttributeString("tabwidth", _IndentationTabWidth)
            xml_doc.WriteAttributeString("smartindent", _IndentationEnableSmartIndent)
            xml_doc.WriteEndElement()

            xml_doc.WriteStartElement("Autocomplete")
            xml_doc.WriteAttributeString("imageMso", _AutoCompleteIncludeImageMso)
            xml_doc.WriteAttributeString("namingconventions", _AutoCompleteIncludeNamingConventions)
            xml_doc.WriteAttributeString("customuiimages", _AutoCompleteIncludeCustomUIImages)
            xml_doc.WriteAttributeString("tabidmso", _AutoCompleteIncludeTabIdMso)
            xml_doc.WriteAttributeString("contextualtabidmso", _AutoCompleteIncludeContextualTabIdMso)
            xml_doc.WriteAttributeString("groupidmso", _AutoCompleteIncludeGroupIdMso)
            xml_doc.WriteEndElement()

            xml_doc.WriteStartElement("Validation")
            xml_doc.WriteAttributeString("type", _ValidationType)
            xml_doc.WriteAttributeString("showvalidationmarkers", _ShowValidationMarkers)
            xml_doc.WriteEndElement()

            ' The first call closes Editor and the second closes the root. Both are needed for
            ' well-formed output.
            xml_doc.WriteEndElement()
            xml_doc.WriteEndElement()

            ' Close flushes the buffered output and releases the file. Without it the file could
            ' be left incomplete and locked.
            xml_doc.Close()

        End Sub

    End Class

    ''' <summary>
    ''' Loads autocomplete word lists, one string per category, from config.autocomplete.xml.
    ''' </summary>
    Public Class Autocomplete : Implements Actions

        ''' <summary>
        ''' Each list is kept as a single string with its line breaks removed.
        ''' </summary>
        Public Property Elements As String
        Public Property Attributes As String
        Public Property Elements2010 As String
        Public Property Attributes2010 As String
        Public Property ImageMso As String
        Public Property NamingConvention As String

        ' Ribbon
        Public Property ExcelTabs As String
        Public Property ExcelContextualTabs As String
        Public Property ExcelGroups As String

        Public Property WordTabs As String
        Public Property WordContextualTabs As String
        Public Property WordGroups As String

        Public Property PowerPointTabs As String
        Public Property PowerPointContextualTabs As String
        Public Property PowerPointGroups As String

        Public ReadOnly Property ConfigFilePath() As String Implements Actions.ConfigFilePath
            Get
                Dim _FilePath As String = My.Application.Info.DirectoryPath & "\"
                ' Located in the executable's folder, like the editor settings file.
                Return _FilePath & "config.autocomplete.xml"
            End Get
        End Property

        ' Reads the config file
        Public Sub Read() Implements Actions.Read

            ' Check if file exists
            If System.IO.File.Exists(Me.ConfigFilePath) Then

                ' The reader uses the same setup as Editor.Read, and the file is closed when the
                ' block exits.
                Using xml_doc As XmlReader = New XmlTextReader(Me.ConfigFilePath) With {.XmlResolver = Nothing}

                    Do While (xml_doc.Read())

                        Dim xnode As XmlNodeType = xml_doc.NodeType

                        ' Every element is checked against the names below, wherever it sits. If a
                        ' name repeats, the later element's text overwrites the earlier one.
                        If (xnode = XmlNodeType.Element) Then

                            If xml_doc.Name = "elements" Then
                                ' ReadString returns the element's text content. Trim strips both
                                ' ends, then CR and LF are deleted outright, not replaced with
                                ' spaces. For example, "a b" followed by a newline and "   c d"
                                ' becomes "a b   c d", where the indentation spaces are what still
                                ' separate the entries.
                                Me._Elements = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "attributes" Then
                                Me._Attributes = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "elements2010" Then
                                Me._Elements2010 = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "attributes2010" Then
                                Me._Attributes2010 = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "imageMso" Then
                                ' VB names are case-insensitive, so _imageMso is the backing field
                                ' of the ImageMso property.
                                Me._imageMso = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "namingconventions" Then
                                Me._NamingConvention = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            ' The Excel, Word and PowerPoint lists follow the same pattern, with
                            ' element names written in lowercase.
                            If xml_doc.Name = "exceltabs" Then
                                Me._ExcelTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "excelcontextualtabs" Then
                                Me._ExcelContextualTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "excelgroups" Then
                                Me._ExcelGroups = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "wordtabs" Then
                                Me._WordTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "wordcontextualtabs" Then
                                Me._WordContextualTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "wordgroups" Then
                                Me._WordGroups = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "powerpointtabs" Then
                                Me._PowerPointTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "powerpointcontextualtabs" Then
                                Me._PowerPointContextualTabs = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                            If xml_doc.Name = "powerpointgroups" Then
                                Me._PowerPointGroups = xml_doc.ReadString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                            End If

                        End If

                    Loop
                End Using

            Else
                ' The properties keep their previous values, which is Nothing if no earlier read
                ' succeeded. No defaults are written and nothing is thrown.
                MessageBox.Show("The file 'config.autocomplete.xml' is missing.")
            End If


        End Sub

        ' Refreshes controls to reflect the config file values
        Public Sub Refresh() Implements Actions.Refresh

        End Sub

        ' Writes new config file using supplied values
        Public Sub Write() Implements Actions.Write


        End Sub

        Public Sub SetDefaultValues() Implements Actions.SetDefaultValues
        End Sub
    End Class

End Namespace
