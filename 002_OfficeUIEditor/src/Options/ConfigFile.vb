' Holds the editor's user preferences (caret, folding, margins, indentation, autocomplete
' switches, validation and layout persistence) and moves them between memory, a per-user
' config.xml and the open editor windows. Read loads the XML, first creating the file through
' SetDefaultValues when it is absent, and takes the recent-files count from My.Settings. Write
' rebuilds the whole file from the fields and stores the recent-files count back into My.Settings.
' Refresh applies the in-memory values to each open editor window. Read and Write use the same
' element and attribute names, so the two must be changed together.
Namespace Options

    Public Class ConfigFile : Implements Actions

#Region " Properties "

    ''' <summary>
    ''' Unlike every other setting, this one is kept in My.Settings rather than in config.xml. Read
    ''' and Write copy it across.
    ''' </summary>
    Private _RecentFilesAllowed As Integer
    Private _CaretBlinkRate As Integer
    Private _CaretWidth As Integer
    ''' <summary>
    ''' Enum-typed settings are stored in the XML as enum member names and are parsed back by name
    ''' in Read.
    ''' </summary>
    Private _CaretStyle As Global.ScintillaNet.CaretStyle
    Private _CaretHighlightLine As Boolean
    Private _FoldingMarker As Global.ScintillaNet.FoldMarkerScheme
    Private _MarginLineNumbers As Integer
    Private _MarginBookmarks As Integer
    Private _MarginFolding As Integer
    Private _IndentationShowGuideLines As Boolean
    Private _IndentationTabWidth As Integer
    Private _IndentationEnableSmartIndent As Boolean
    Private _AutoCompleteIncludeImageMso As Boolean
    Private _AutoCompleteIncludeNamingConventions As Boolean
    Private _AutoCompleteIncludeCustomUIImages As Boolean
    Private _AutoCompleteIncludeTabIdMso As Boolean
    Private _AutoCompleteIncludeContextualTabIdMso As Boolean
    Private _AutoCompleteIncludeGroupIdMso As Boolean
    ''' <summary>
    ''' Plain text rather than an enum. Read copies any attribute text unchecked, and
    ''' SetDefaultValues sets it to onsave.
    ''' </summary>
    Private _ValidationType As String
    Private _ShowValidationMarkers As Boolean
    Private _applicationPersistence As Boolean
    Private _dockingPersistence As Boolean

    Public Property RecentFilesAllowed() As Integer
        Get
            Return _RecentFilesAllowed
        End Get
        Set(ByVal value As Integer)
            _RecentFilesAllowed = value
        End Set
    End Property
    
    Public Property CaretBlinkRate() As Integer
        Get
            Return _CaretBlinkRate
        End Get
        Set(ByVal value As Integer)
            _CaretBlinkRate = value
        End Set
    End Property
    Public Property CaretWidth() As Integer
        Get
            Return _CaretWidth
        End Get
        Set(ByVal value As Integer)
            _CaretWidth = value
        End Set
    End Property
    Public Property CaretStyle() As Global.ScintillaNet.CaretStyle
        Get
            Return _CaretStyle
        End Get
        Set(ByVal value As Global.ScintillaNet.CaretStyle)
            _CaretStyle = value
        End Set
    End Property
    Public Property CaretHighlightLine() As Boolean
        Get
            Return _CaretHighlightLine
        End Get
        Set(ByVal value As Boolean)
            _CaretHighlightLine = value
        End Set
    End Property
    Public Property FoldingMarker() As Global.ScintillaNet.FoldMarkerScheme
        Get
            Return _FoldingMarker
        End Get
        Set(ByVal value As Global.ScintillaNet.FoldMarkerScheme)
            _FoldingMarker = value
        End Set
    End Property
    Public Property MarginLineNumbers() As Integer
        Get
            Return _MarginLineNumbers
        End Get
        Set(ByVal value As Integer)
            _MarginLineNumbers = value
        End Set
    End Property
    Public Property MarginBookmarks() As Integer
        Get
            Return _MarginBookmarks
        End Get
        Set(ByVal value As Integer)
            _MarginBookmarks = value
        End Set
    End Property
    Public Property MarginFolding() As Integer
        Get
            Return _MarginFolding
        End Get
        Set(ByVal value As Integer)
            _MarginFolding = value
        End Set
    End Property
    Public Property IndentationShowGuideLines() As Boolean
        Get
            Return _IndentationShowGuideLines
        End Get
        Set(ByVal value As Boolean)
            _IndentationShowGuideLines = value
        End Set
    End Property
    Public Property IndentationTabWidth() As Integer
        Get
            Return _IndentationTabWidth
        End Get
        Set(ByVal value As Integer)
            _IndentationTabWidth = value
        End Set
    End Property
    Public Property IndentationEnableSmartIndent() As Boolean
        Get
            Return _IndentationEnableSmartIndent
        End Get
        Set(ByVal value As Boolean)
            _IndentationEnableSmartIndent = value
        End Set
    End Property
    Public Property AutoCompleteIncludeImageMso() As Boolean
        Get
            Return _AutoCompleteIncludeImageMso
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeImageMso = value
        End Set
    End Property
    Public Property AutoCompleteIncludeNamingConventions() As Boolean
        Get
            Return _AutoCompleteIncludeNamingConventions
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeNamingConventions = value
        End Set
    End Property
    Public Property AutoCompleteIncludeCustomUIImages() As Boolean
        Get
            Return _AutoCompleteIncludeCustomUIImages
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeCustomUIImages = value
        End Set
    End Property
    Public Property AutoCompleteIncludeTabIdMso() As Boolean
        Get
            Return _AutoCompleteIncludeTabIdMso
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeTabIdMso = value
        End Set
    End Property
    Public Property AutoCompleteIncludeContextualTabIdMso() As Boolean
        Get
            Return _AutoCompleteIncludeContextualTabIdMso
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeContextualTabIdMso = value
        End Set
    End Property
    Public Property AutoCompleteIncludeGroupIdMso() As Boolean
        Get
            Return _AutoCompleteIncludeGroupIdMso
        End Get
        Set(ByVal value As Boolean)
            _AutoCompleteIncludeGroupIdMso = value
        End Set
    End Property
    Public Property ValidationType() As String
        Get
            Return _ValidationType
        End Get
        Set(ByVal value As String)
            _ValidationType = value
        End Set
    End Property
    Public Property ShowValidationMarkers() As Boolean
        Get
            Return _ShowValidationMarkers
        End Get
        Set(ByVal value As Boolean)
            _ShowValidationMarkers = value
        End Set
    End Property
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
    ''' <summary>
    ''' Builds a path that does not change when the assembly version changes.
    ''' </summary>
    Public ReadOnly Property ConfigFilePath() As String
        Get
            ' The application-data folder from My.Computer ends in company, product and version
            ' folders, such as ...\Company\Product\<version>.
            Dim TempPath As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            Dim TempToken As String = My.Application.Info.Version.ToString
            ' Removing the version text leaves the product folder with a trailing backslash, so
            ' appending config.xml gives ...\Product\config.xml. Any other occurrence of the same
            ' text elsewhere in the path is removed as well.
            TempPath = TempPath.Replace(TempToken, "")
            Return TempPath & "config.xml"
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Resets every setting, including the recent-files count, to built-in values and writes them
    ''' out at once.
    ''' </summary>
    Public Sub SetDefaultValues()

        'Caret
        _CaretBlinkRate = 530
        _CaretHighlightLine = False
        _CaretStyle = Global.ScintillaNet.CaretStyle.Line
        _CaretWidth = 1

        'Folding

        _FoldingMarker = Global.ScintillaNet.FoldMarkerScheme.BoxPlusMinus

        'Margins
        _MarginLineNumbers = 40
        _MarginBookmarks = 20
        _MarginFolding = 20

        'Indentation
        _IndentationShowGuideLines = True
        _IndentationTabWidth = 5
        _IndentationEnableSmartIndent = True

        'Autocomplete
        _AutoCompleteIncludeImageMso = False
        _AutoCompleteIncludeNamingConventions = False
        _AutoCompleteIncludeCustomUIImages = False
        _AutoCompleteIncludeTabIdMso = False
        _AutoCompleteIncludeContextualTabIdMso = False
        _AutoCompleteIncludeGroupIdMso = False

        'Validation
        _ValidationType = "onsave"
        _ShowValidationMarkers = False

        'Persistence
        _applicationPersistence = True
        _dockingPersistence = True

        'Other
        _RecentFilesAllowed = 6

        ' Writing here guarantees that the file exists afterwards, which Read relies on when it
        ' calls this for a missing file. It also overwrites any existing config.xml and the saved
        ' recent-files count.
        Me.Write()

    End Sub

    Public Sub Read() Implements Actions.Read

        ' When the file is absent, defaults are set and written, so the reader below always has a
        ' file to open. When the file exists, fields are not defaulted first, so an attribute
        ' missing from it leaves its field at the previous value, which on a fresh instance is 0,
        ' False or Nothing.
        If Not System.IO.File.Exists(ConfigFilePath) Then SetDefaultValues()

        Using xmlr As Xml.XmlTextReader = New Xml.XmlTextReader(ConfigFilePath)
            With xmlr

                ' Clearing the resolver stops the reader from fetching external DTDs or entities
                ' that the file refers to.
                .XmlResolver = Nothing

                Do While xmlr.Read
                    Select Case xmlr.NodeType
                        Case Xml.XmlNodeType.Element
                            ' Only elements that carry attributes are examined, so the root and
                            ' Editor elements written by Write are passed over. Section names are
                            ' matched wherever they occur, and nesting is not checked.
                            If xmlr.AttributeCount > 0 Then
                                If xmlr.Name = "Caret" Then
                                    ' MoveToNextAttribute steps through each attribute, and
                                    ' unknown attribute names are ignored. When it returns False
                                    ' the reader stays on the last attribute, so the later name
                                    ' tests compare that attribute's name and do not match. The
                                    ' next Read then moves on past the element.
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            ' CInt and CBool throw on text they cannot convert,
                                            ' and nothing in Read catches this. One malformed
                                            ' value therefore stops loading and leaves the later
                                            ' settings unread.
                                            Case "blinkrate" : _CaretBlinkRate = CInt(xmlr.Value)
                                            Case "width" : _CaretWidth = CInt(xmlr.Value)
                                            ' Enum.Parse turns the member name written by Write,
                                            ' for example Line, back into the enum value, and an
                                            ' unknown name raises ArgumentException. CInt then
                                            ' gives its number, which is assigned back to the enum
                                            ' field.
                                            Case "style" : _CaretStyle = CInt(System.Enum.Parse(GetType(Global.ScintillaNet.CaretStyle), xmlr.Value))
                                            Case "highlightline" : _CaretHighlightLine = CBool(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Folding" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            ' Same name-based round trip as the caret style. The
                                            ' default written by SetDefaultValues is BoxPlusMinus.
                                            Case "marker" : _FoldingMarker = CInt(System.Enum.Parse(GetType(Global.ScintillaNet.FoldMarkerScheme), xmlr.Value))
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Margins" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            Case "linenumber" : _MarginLineNumbers = CInt(xmlr.Value)
                                            Case "bookmarks" : _MarginBookmarks = CInt(xmlr.Value)
                                            Case "folding" : _MarginFolding = CInt(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Indentation" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            Case "showguidelines" : _IndentationShowGuideLines = CBool(xmlr.Value)
                                            Case "tabwidth" : _IndentationTabWidth = CInt(xmlr.Value)
                                            Case "smartindent" : _IndentationEnableSmartIndent = CBool(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Autocomplete" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            Case "imageMso" : _AutoCompleteIncludeImageMso = CBool(xmlr.Value)
                                            Case "namingconventions" : _AutoCompleteIncludeNamingConventions = CBool(xmlr.Value)
                                            Case "customuiimages" : _AutoCompleteIncludeCustomUIImages = CBool(xmlr.Value)
                                            Case "tabidmso" : _AutoCompleteIncludeTabIdMso = CBool(xmlr.Value)
                                            Case "contextualtabidmso" : _AutoCompleteIncludeContextualTabIdMso = CBool(xmlr.Value)
                                            Case "groupidmso" : _AutoCompleteIncludeGroupIdMso = CBool(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Validation" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            Case "type" : _ValidationType = CStr(xmlr.Value)
                                            Case "showvalidationmarkers" : _ShowValidationMarkers = CBool(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                                If xmlr.Name = "Persistence" Then
                                    Do While xmlr.MoveToNextAttribute()
                                        Select Case xmlr.Name
                                            Case "application" : _applicationPersistence = CBool(xmlr.Value)
                                            Case "docking" : _dockingPersistence = CBool(xmlr.Value)
                                        End Select
                                    Loop
                                End If
                            End If
                    End Select
                Loop

            End With
        End Using

        ' Taken from My.Settings after the XML pass, because config.xml never contains this value.
        _RecentFilesAllowed = My.Settings.RecentFilesCount

    End Sub

    Public Sub Refresh() Implements Actions.Refresh

        'Refresh the settings used by all windows that may already be loaded.

        Dim dc As frmDocumentParent
        ' Each document in the main form's docking panel is handled as a frmDocumentParent.
        ' Documents whose EditorWindow is Nothing are skipped, so only windows with an editor get
        ' the new values.
        For Each dc In frmMain.dckPanel.Documents

            If dc.EditorWindow IsNot Nothing Then
                dc.EditorWindow.InitializeSettings()
                dc.EditorWindow.InitializeAutoComplete()
            End If

        Next dc

    End Sub

    Public Sub Write() Implements Actions.Write

        ' UnicodeEncoding writes UTF-16 little-endian with a byte order mark, and
        ' WriteStartDocument declares that encoding, so the XmlTextReader in Read detects it.
        Dim unc As New System.Text.UnicodeEncoding

        ' The writer creates the file or replaces an existing one, so every setting that should
        ' survive has to be written below. Anything left out disappears from config.xml.
        Dim xmlw As New Xml.XmlTextWriter(ConfigFilePath, unc)
        With xmlw

            .Formatting = Xml.Formatting.Indented
            .Indentation = 3

            .WriteStartDocument()

            ' The root and its Editor child carry no attributes, so Read skips them. Only the
            ' section elements below are looked up by name.
            .WriteStartElement("OfficeRibbonEditor")

            .WriteStartElement("Editor")

            .WriteStartElement("Caret")
            ' Integer and Boolean fields are turned into their string forms implicitly, for
            ' example 530 and True, which CInt and CBool in Read accept again.
            .WriteAttributeString("blinkrate", _CaretBlinkRate)
            .WriteAttributeString("width", _CaretWidth)
            ' Stored as the member name, for example Line after SetDefaultValues, so that
            ' Enum.Parse in Read can restore it.
            .WriteAttributeString("style", System.Enum.GetName(GetType(Global.ScintillaNet.CaretStyle), _CaretStyle))
            .WriteAttributeString("highlightline", _CaretHighlightLine)
            .WriteEndElement()

            .WriteStartElement("Folding")
            .WriteAttributeString("marker", System.Enum.GetName(GetType(Global.ScintillaNet.FoldMarkerScheme), _FoldingMarker))
            .WriteEndElement()

            .WriteStartElement("Margins")
            .WriteAttributeString("linenumber", _MarginLineNumbers)
            .WriteAttributeString("bookmarks", _MarginBookmarks)
            .WriteAttributeString("folding", _MarginFolding)
            .WriteEndElement()

            .WriteStartElement("Indentation")
            .WriteAttributeString("showguidelines", _IndentationShowGuideLines)
            .WriteAttributeString("tabwidth", _IndentationTabWidth)
            .WriteAttributeString("smartindent", _IndentationEnableSmartIndent)
            .WriteEndElement()

            .WriteStartElement("Autocomplete")
            .WriteAttributeString("imageMso", _AutoCompleteIncludeImageMso)
            .WriteAttributeString("namingconventions", _AutoCompleteIncludeNamingConventions)
            .WriteAttributeString("customuiimages", _AutoCompleteIncludeCustomUIImages)
            .WriteAttributeString("tabidmso", _AutoCompleteIncludeTabIdMso)
            .WriteAttributeString("contextualtabidmso", _AutoCompleteIncludeContextualTabIdMso)
            .WriteAttributeString("groupidmso", _AutoCompleteIncludeGroupIdMso)
            .WriteEndElement()

            .WriteStartElement("Validation")
            .WriteAttributeString("type", _ValidationType)
            .WriteAttributeString("showvalidationmarkers", _ShowValidationMarkers)
            .WriteEndElement()

            .WriteStartElement("Persistence")
            .WriteAttributeString("application", _applicationPersistence)
            .WriteAttributeString("docking", _dockingPersistence)
            .WriteEndElement()

            ' Closes Editor, then the root element.
            .WriteEndElement()

            .WriteEndElement()

            ' Close flushes the output and releases the file, so it can be read or rewritten
            ' afterwards.
            .Close()

        End With

        ' The recent-files count goes to My.Settings rather than the XML, and Save persists it at
        ' once.
        My.Settings.RecentFilesCount = _RecentFilesAllowed
        My.Settings.Save()

    End Sub

#End Region

    End Class

End Namespace
