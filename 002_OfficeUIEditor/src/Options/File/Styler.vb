' Holds the colors and font settings used to highlight four kinds of XML syntax in the editor, and
' keeps them in config.style.xml in the program folder. When the file is missing, Read first calls
' SetDefaultValues, which fills the fields and calls Write; after that, Read loads the file into
' the four Style fields. Write saves the fields under OfficeRibbonEditor/Editor/Syntax. GetStyle
' returns one style chosen by a SyntaxElements value, and Refresh asks the open editor windows to
' apply their styles again. Colors are stored as text, so _GetColor turns both color names and
' #RRGGBB values back into Color.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports ScintillaNet

Namespace Options.File
    Public Class Styler
        Implements Actions

#Region "Variables"

        ''' <summary>
        ''' These are public structure fields, so Read and callers change their members in place.
        ''' Styler keeps one copy of each style, and GetStyle returns copies.
        ''' </summary>
        Public AttributeStyle As Style = New Style
        Public CommentStyle As Style = New Style
        Public StringStyle As Style = New Style
        Public TagStyle As Style = New Style


#End Region

#Region "Structures"

        ''' <summary>
        ''' A plain value type: assigning or returning it copies every member, so a change made to a
        ''' copy does not reach Styler.
        ''' </summary>
        Public Structure Style

            Public ForeColorName As String
            Public BackColorName As String

            Public ForeColor As Color
            Public BackColor As Color

            Public FontFamily As String
            ''' <summary>
            ''' Kept as text. A number such as 10 becomes "10" on assignment; Write stores the text
            ''' unchanged and Read copies the attribute text back.
            ''' </summary>
            Public FontSize As String

            Public FontBold As Boolean
            Public FontItalic As Boolean
            Public FontUnderline As Boolean

        End Structure

#End Region

#Region "Config file path"

        ''' <summary>
        ''' Rebuilt on each access from the application folder, so Read, Write and SetDefaultValues
        ''' all use the same file beside the executable.
        ''' </summary>
        Public ReadOnly Property ConfigFilePath() As String Implements Actions.ConfigFilePath
            Get
                Dim FilePath As String = My.Application.Info.DirectoryPath + "\"
                Return FilePath + "config.style.xml"
            End Get
        End Property

#End Region


#Region "SetDefault"

        ''' <summary>
        ''' Resets all four styles to Courier New, size 10, on a white background, with no bold,
        ''' italic or underline and a separate fore color for each element. It then saves them,
        ''' which replaces any existing config file.
        ''' </summary>
        Public Sub SetDefaultValues() Implements Actions.SetDefaultValues

            '-------------------------------------------------------
            ' Defaut Attribute style
            '-------------------------------------------------------
            Me.AttributeStyle.ForeColor = Color.Red
            Me.AttributeStyle.BackColor = Color.White
            Me.AttributeStyle.FontFamily = "Courier New"
            Me.AttributeStyle.FontSize = 10
            Me.AttributeStyle.FontBold = False
            Me.AttributeStyle.FontItalic = False
            Me.AttributeStyle.FontUnderline = False

            '-------------------------------------------------------
            ' Defaut Comment style
            '-------------------------------------------------------
            Me.CommentStyle.ForeColor = Color.Green
            Me.CommentStyle.BackColor = Color.White
            Me.CommentStyle.FontFamily = "Courier New"
            Me.CommentStyle.FontSize = 10
            Me.CommentStyle.FontBold = False
            Me.CommentStyle.FontItalic = False
            Me.CommentStyle.FontUnderline = False


            '-------------------------------------------------------
            ' Defaut String style
            '-------------------------------------------------------
            Me.StringStyle.ForeColor = Color.Blue
            Me.StringStyle.BackColor = Color.White
            Me.StringStyle.FontFamily = "Courier New"
            Me.StringStyle.FontSize = 10
            Me.StringStyle.FontBold = False
            Me.StringStyle.FontItalic = False
            Me.StringStyle.FontUnderline = False


            '-------------------------------------------------------
            ' Defaut Tag style
            '-------------------------------------------------------
            Me.TagStyle.ForeColor = Color.DarkRed
            Me.TagStyle.BackColor = Color.White
            Me.TagStyle.FontFamily = "Courier New"
            Me.TagStyle.FontSize = 10
            Me.TagStyle.FontBold = False
            Me.TagStyle.FontItalic = False
            Me.TagStyle.FontUnderline = False


            '-------------------------------------------------------
            ' Write settings
            '-------------------------------------------------------

            Me.Write()
        End Sub

#End Region


#Region "GetColor / GetStyle"

        ''' <summary>
        ''' Accepts both forms Write can produce. ColorTranslator.ToHtml writes a named color such
        ''' as DarkRed by its name and other colors as a hex value.
        ''' </summary>
        Private Function _GetColor(ByVal ColorName As String) As System.Drawing.Color

            ' A value such as "#FF8000" goes to the HTML color parser; anything else, such as
            ' "Red", is looked up by name.
            If ColorName.StartsWith("#") Then

                Return System.Drawing.ColorTranslator.FromHtml(ColorName)

            Else

                Return System.Drawing.Color.FromName(ColorName)

            End If

        End Function


        ''' <summary>
        ''' Returns a copy of the chosen style. An integer that matches no SyntaxElements member
        ''' falls through the Select, and the result is a Style with all members at their default
        ''' values.
        ''' </summary>
        Public Overloads Function GetStyle(ByVal e As SyntaxElements) As Style

            Select Case e
                Case SyntaxElements.Attributes : Return Me.AttributeStyle
                Case SyntaxElements.Comments : Return Me.CommentStyle
                Case SyntaxElements.Strings : Return Me.StringStyle
                Case SyntaxElements.Tags : Return Me.TagStyle

            End Select

        End Function

#End Region

#Region "Read"

        ''' <summary>
        ''' Walks every node of the file. For each element named Attribute, Comment, String or Tag
        ''' that has attributes, it copies the matching attributes into that style. Element nesting
        ''' is not checked and unknown attributes are skipped. A style member whose attribute is
        ''' absent keeps its current value.
        ''' </summary>
        Public Sub Read() Implements Actions.Read

            Dim _XmlRead As XmlReader

            ' Test if config file exists

            If Not System.IO.File.Exists(Me.ConfigFilePath) Then

                ' This writes the defaults to disk, so the reader opened next finds a file and
                ' loads those same values back.
                Me.SetDefaultValues()

            End If

            ' Define XmlTextReader

            _XmlRead = New XmlTextReader(Me.ConfigFilePath) With {.XmlResolver = Nothing}
            ' The XmlResolver is cleared before reading so that external resources referenced by
            ' the file are not fetched. The Using block closes the file even when a conversion
            ' below throws.
            Using _XmlRead

                While (_XmlRead.Read())

                    Select Case _XmlRead.NodeType

                        Case Xml.XmlNodeType.Element

                            ' Elements without attributes, such as the Syntax, Editor and
                            ' OfficeRibbonEditor wrappers, are skipped.
                            If _XmlRead.AttributeCount > 0 Then

                                ' --------------------------------------
                                ' Attribute style
                                ' --------------------------------------
                                If _XmlRead.Name = "Attribute" Then

                                    ' Moves the reader onto each attribute in turn. When the loop
                                    ' ends, the reader stays on the last attribute, so the later
                                    ' name checks for the same element compare that attribute's
                                    ' name and do not match an element name again.
                                    While _XmlRead.MoveToNextAttribute

                                        Select Case _XmlRead.Name

                                            ' ForeColor has no empty check, so its value always
                                            ' goes through _GetColor.
                                            Case "ForeColor" : Me.AttributeStyle.ForeColor = Me._GetColor(_XmlRead.Value)
                                            Case "BackColor"
                                                ' An empty BackColor, which ToHtml produces for an
                                                ' empty color, keeps the current back color.
                                                If Not _XmlRead.Value = "" Then Me.AttributeStyle.BackColor = Me._GetColor(_XmlRead.Value)

                                            Case "FontFamily" : Me.AttributeStyle.FontFamily = _XmlRead.Value
                                            ' The size text is copied as it is, with no check that
                                            ' it is a number.
                                            Case "FontSize" : Me.AttributeStyle.FontSize = _XmlRead.Value

                                            ' Write stores Booleans as "True" or "False", and
                                            ' CType turns those back into Booleans. Text that is
                                            ' neither a Boolean nor a number throws and ends the
                                            ' read.
                                            Case "FontBold" : Me.AttributeStyle.FontBold = CType(_XmlRead.Value, Boolean)
                                            Case "FontItalic" : Me.AttributeStyle.FontItalic = CType(_XmlRead.Value, Boolean)
                                            Case "FontUnderline" : Me.AttributeStyle.FontUnderline = CType(_XmlRead.Value, Boolean)

                                        End Select

                                    End While

                                End If

                                ' --------------------------------------
                                ' Comment style
                                ' --------------------------------------
                                If _XmlRead.Name = "Comment" Then

                                    ' Same attribute mapping as the Attribute block, applied to
                                    ' CommentStyle.
                                    While _XmlRead.MoveToNextAttribute

                                        Select Case _XmlRead.Name

                                            Case "ForeColor" : Me.CommentStyle.ForeColor = Me._GetColor(_XmlRead.Value)
                                            Case "BackColor"
                                                If Not _XmlRead.Value = "" Then Me.CommentStyle.BackColor = Me._GetColor(_XmlRead.Value)

                                            Case "FontFamily" : Me.CommentStyle.FontFamily = _XmlRead.Value
                                            Case "FontSize" : Me.CommentStyle.FontSize = _XmlRead.Value

                                            Case "FontBold" : Me.CommentStyle.FontBold = CType(_XmlRead.Value, Boolean)
                                            Case "FontItalic" : Me.CommentStyle.FontItalic = CType(_XmlRead.Value, Boolean)
                                            Case "FontUnderline" : Me.CommentStyle.FontUnderline = CType(_XmlRead.Value, Boolean)

                                        End Select

                                    End While

                                End If

                                ' --------------------------------------
                                ' String style
                                ' --------------------------------------
                                If _XmlRead.Name = "String" Then

                                    ' Same attribute mapping as the Attribute block, applied to
                                    ' StringStyle.
                                    While _XmlRead.MoveToNextAttribute

                                        Select Case _XmlRead.Name

                                            Case "ForeColor" : Me.StringStyle.ForeColor = Me._GetColor(_XmlRead.Value)
                                            Case "BackColor"
                                                If Not _XmlRead.Value = "" Then Me.StringStyle.BackColor = Me._GetColor(_XmlRead.Value)

                                            Case "FontFamily" : Me.StringStyle.FontFamily = _XmlRead.Value
                                            Case "FontSize" : Me.StringStyle.FontSize = _XmlRead.Value

                                            Case "FontBold" : Me.StringStyle.FontBold = CType(_XmlRead.Value, Boolean)
                                            Case "FontItalic" : Me.StringStyle.FontItalic = CType(_XmlRead.Value, Boolean)
                                            Case "FontUnderline" : Me.StringStyle.FontUnderline = CType(_XmlRead.Value, Boolean)

                                        End Select

                                    End While

                                End If

                                ' --------------------------------------
                                ' Tag style
                                ' --------------------------------------
                                If _XmlRead.Name = "Tag" Then

                                    ' Same attribute mapping as the Attribute block, applied to
                                    ' TagStyle.
                                    While _XmlRead.MoveToNextAttribute

                                        Select Case _XmlRead.Name

                                            Case "ForeColor" : Me.TagStyle.ForeColor = Me._GetColor(_XmlRead.Value)
                                            Case "BackColor"
                                                If Not _XmlRead.Value = "" Then Me.TagStyle.BackColor = Me._GetColor(_XmlRead.Value)

                                            Case "FontFamily" : Me.TagStyle.FontFamily = _XmlRead.Value
                                            Case "FontSize" : Me.TagStyle.FontSize = _XmlRead.Value

                                            Case "FontBold" : Me.TagStyle.FontBold = CType(_XmlRead.Value, Boolean)
                                            Case "FontItalic" : Me.TagStyle.FontItalic = CType(_XmlRead.Value, Boolean)
                                            Case "FontUnderline" : Me.TagStyle.FontUnderline = CType(_XmlRead.Value, Boolean)

                                        End Select

                                    End While

                                End If

                            End If

                    End Select

                End While

            End Using

        End Sub

#End Region

#Region "Refresh"

        ''' <summary>
        ''' Asks each open document window in the main dock panel that has an editor to run
        ''' InitializeStyles again, so it can pick up the current style fields.
        ''' </summary>
        Public Sub Refresh() Implements Actions.Refresh

            Dim CurrentWindow As frmDocumentParent

            ' Each document is converted to frmDocumentParent as the loop visits it, so every
            ' document in the panel is expected to be of that form type.
            For Each CurrentWindow In frmMain.dckPanel.Documents

                ' Documents without an editor window are skipped.
                If Not CurrentWindow.EditorWindow Is Nothing Then
                    CurrentWindow.EditorWindow.InitializeStyles()
                End If

            Next

        End Sub

#End Region

#Region "Write"

        ''' <summary>
        ''' Replaces the config file with a UTF-16 XML document that holds one element per style,
        ''' with every member written as a string attribute. These element and attribute names are
        ''' the ones Read looks for, so renaming them on one side only stops the settings from
        ''' loading.
        ''' </summary>
        Public Sub Write() Implements Actions.Write

            '-------------------------------------------------------
            ' Define write maker
            '-------------------------------------------------------

            Dim encoding As New System.Text.UnicodeEncoding()

            '-------------------------------------------------------
            ' Define XmlTextWriter
            '-------------------------------------------------------
            Dim _XmlWrite As New System.Xml.XmlTextWriter(Me.ConfigFilePath, encoding)

            '-------------------------------------------------------
            ' Define Xml parameters
            '-------------------------------------------------------
            ' Define indentation mode
            _XmlWrite.Formatting = Formatting.Indented
            ' Define indent level
            _XmlWrite.Indentation = 3


            '-------------------------------------------------------
            ' Start Xml document...
            '-------------------------------------------------------
            _XmlWrite.WriteStartDocument()

            ' Read does not check these three wrapper elements; it looks only at the names of the
            ' style elements inside them.
            _XmlWrite.WriteStartElement("OfficeRibbonEditor")
            _XmlWrite.WriteStartElement("Editor")
            _XmlWrite.WriteStartElement("Syntax")

            '-------------------------------------------------------
            ' Add 'Attribute' node
            '-------------------------------------------------------
            _XmlWrite.WriteStartElement("Attribute")

            ' Add 'ForeColor' attribute
            _XmlWrite.WriteAttributeString("ForeColor", Drawing.ColorTranslator.ToHtml(Me.AttributeStyle.ForeColor))

            ' Add 'BackColor' attribute
            _XmlWrite.WriteAttributeString("BackColor", Drawing.ColorTranslator.ToHtml(Me.AttributeStyle.BackColor))

            ' Add 'FontFamily' attribute
            _XmlWrite.WriteAttributeString("FontFamily", Me.AttributeStyle.FontFamily)

            ' Add 'FontSize' attribute
            _XmlWrite.WriteAttributeString("FontSize", Me.AttributeStyle.FontSize)

            ' Add 'FontBold' attribute
            _XmlWrite.WriteAttributeString("FontBold", Me.AttributeStyle.FontBold)

            ' Add 'FontItalic' attribute
            _XmlWrite.WriteAttributeString("FontItalic", Me.AttributeStyle.FontItalic)

            ' Add 'FontUnderline' attribute
            _XmlWrite.WriteAttributeString("FontUnderline", Me.AttributeStyle.FontUnderline)

            ' Each WriteEndElement closes the most recently opened element, so the four style
            ' elements end up as siblings inside Syntax.
            _XmlWrite.WriteEndElement()


            '-------------------------------------------------------
            ' Add 'Comment' node
            '-------------------------------------------------------
            _XmlWrite.WriteStartElement("Comment")

            ' Add 'ForeColor' attribute
            _XmlWrite.WriteAttributeString("ForeColor", Drawing.ColorTranslator.ToHtml(Me.CommentStyle.ForeColor))

            ' Add 'BackColor' attribute
            _XmlWrite.WriteAttributeString("BackColor", Drawing.ColorTranslator.ToHtml(Me.CommentStyle.BackColor))

            ' Add 'FontFamily' attribute
            _XmlWrite.WriteAttributeString("FontFamily", Me.CommentStyle.FontFamily)

            ' Add 'FontSize' attribute
            _XmlWrite.WriteAttributeString("FontSize", Me.CommentStyle.FontSize)

            ' Add 'FontBold' attribute
            _XmlWrite.WriteAttributeString("FontBold", Me.CommentStyle.FontBold)

            ' Add 'FontItalic' attribute
            _XmlWrite.WriteAttributeString("FontItalic", Me.CommentStyle.FontItalic)

            ' Add 'FontUnderline' attribute
            _XmlWrite.WriteAttributeString("FontUnderline", Me.CommentStyle.FontUnderline)

            _XmlWrite.WriteEndElement()


            '-------------------------------------------------------
            ' Add 'String' node
            '-------------------------------------------------------
            _XmlWrite.WriteStartElement("String")

            ' Add 'ForeColor' attribute
            _XmlWrite.WriteAttributeString("ForeColor", Drawing.ColorTranslator.ToHtml(Me.StringStyle.ForeColor))

            ' Add 'BackColor' attribute
            _XmlWrite.WriteAttributeString("BackColor", Drawing.ColorTranslator.ToHtml(Me.StringStyle.BackColor))

            ' Add 'FontFamily' attribute
            _XmlWrite.WriteAttributeString("FontFamily", Me.StringStyle.FontFamily)

            ' Add 'FontSize' attribute
            _XmlWrite.WriteAttributeString("FontSize", Me.StringStyle.FontSize)

            ' Add 'FontBold' attribute
            _XmlWrite.WriteAttributeString("FontBold", Me.StringStyle.FontBold)

            ' Add 'FontItalic' attribute
            _XmlWrite.WriteAttributeString("FontItalic", Me.StringStyle.FontItalic)

            ' Add 'FontUnderline' attribute
            _XmlWrite.WriteAttributeString("FontUnderline", Me.StringStyle.FontUnderline)

            _XmlWrite.WriteEndElement()


            '-------------------------------------------------------
            ' Add 'Tag' node
            '-------------------------------------------------------
            _XmlWrite.WriteStartElement("Tag")

            ' Add 'ForeColor' attribute
            _XmlWrite.WriteAttributeString("ForeColor", Drawing.ColorTranslator.ToHtml(Me.TagStyle.ForeColor))

            ' Add 'BackColor' attribute
            _XmlWrite.WriteAttributeString("BackColor", Drawing.ColorTranslator.ToHtml(Me.TagStyle.BackColor))

            ' Add 'FontFamily' attribute
            _XmlWrite.WriteAttributeString("FontFamily", Me.TagStyle.FontFamily)

            ' Add 'FontSize' attribute
            _XmlWrite.WriteAttributeString("FontSize", Me.TagStyle.FontSize)

            ' Add 'FontBold' attribute
            _XmlWrite.WriteAttributeString("FontBold", Me.TagStyle.FontBold)

            ' Add 'FontItalic' attribute
            _XmlWrite.WriteAttributeString("FontItalic", Me.TagStyle.FontItalic)

            ' Add 'FontUnderline' attribute
            _XmlWrite.WriteAttributeString("FontUnderline", Me.TagStyle.FontUnderline)

            _XmlWrite.WriteEndElement()

            '-------------------------------------------------------
            ' Close 'Syntax' element
            '-------------------------------------------------------
            _XmlWrite.WriteEndElement()

            '-------------------------------------------------------
            ' Close 'Editor' element
            '-------------------------------------------------------
            _XmlWrite.WriteEndElement()

            '-------------------------------------------------------
            ' Close 'OfficeRibbonEditor' element
            '-------------------------------------------------------
            _XmlWrite.WriteEndElement()
            ' Close ends the document, flushes the buffered text and releases the file. Without it
            ' the text may never reach the disk and the file stays open.
            _XmlWrite.Close()

        End Sub

#End Region

        ''' <summary>
        ''' Chooses which style GetStyle returns; its four members map one to one onto the four
        ''' style fields.
        ''' </summary>
        Public Enum SyntaxElements
            Attributes
            Comments
            Strings
            Tags
        End Enum

    End Class

End Namespace
