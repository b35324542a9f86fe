' Stands in for the ScintillaNet member objects of the Scintilla control (lines, ranges, markers,
' margins, styles, settings), its enums and its event arguments.

#Region "Lines and ranges"

''' <summary>One line of the text, numbered from 0.</summary>
Public Class Line
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla, number As Integer)
        _owner = owner
        Me.Number = number
    End Sub

    Public ReadOnly Property Number As Integer

    Private ReadOnly Property Exists As Boolean
        Get
            Return Number >= 0 AndAlso Number < _owner.LineCount
        End Get
    End Property

    ''' <summary>The line's text without its line end.</summary>
    Public ReadOnly Property Text As String
        Get
            If Not Exists Then Return ""
            Return _owner.Text.Substring(_owner.LineStarts(Number), _owner.LineEnd(Number) - _owner.LineStarts(Number))
        End Get
    End Property

    ''' <summary>The line's number counting only lines not hidden by a fold.</summary>
    Public ReadOnly Property VisibleLineNumber As Integer
        Get
            Return Number - _owner.HiddenLines().Take(Number).Count(Function(x) x)
        End Get
    End Property

    ''' <summary>Selects the whole line and scrolls it into view.</summary>
    Public Sub [Select]()
        If Exists Then _owner.SelectRange(_owner.LineStarts(Number), _owner.LineEnd(Number) - _owner.LineStarts(Number))
    End Sub

    Public Sub AddMarker(number As Integer)
        If Not Exists Then Return
        _owner.MarkerMasks(Me.Number) = GetMarkerMask() Or (1 << number)
        _owner.Strip.Invalidate()
    End Sub

    Public Sub DeleteMarker(number As Integer)
        If GetMarkerMask() = 0 Then Return
        _owner.MarkerMasks(Me.Number) = GetMarkerMask() And Not (1 << number)
        If _owner.MarkerMasks(Me.Number) = 0 Then _owner.MarkerMasks.Remove(Me.Number)
        _owner.Strip.Invalidate()
    End Sub

    ''' <summary>Bit n is set when marker n is on the line.</summary>
    Public Function GetMarkerMask() As Integer
        Return If(_owner.MarkerMasks.ContainsKey(Number), _owner.MarkerMasks(Number), 0)
    End Function

    ''' <summary>False only for a fold point (a line opening an element closed on a later line) that is folded.</summary>
    Public ReadOnly Property FoldExpanded As Boolean
        Get
            Return Not _owner.Folded.Contains(Number)
        End Get
    End Property

    ''' <summary>Folds or unfolds a fold point, hiding or showing the lines up to the closing tag; other lines are left alone.</summary>
    Public Sub ToggleFoldExpanded()
        If Not _owner.FoldEnds.ContainsKey(Number) Then Return
        If Not _owner.Folded.Remove(Number) Then _owner.Folded.Add(Number)
        _owner.RestyleLater()
    End Sub
End Class

Public Class LineCollection
    Implements IEnumerable(Of Line)

    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Line
        Get
            Return New Line(_owner, index)
        End Get
    End Property

    ''' <summary>The caret's line.</summary>
    Public ReadOnly Property Current As Line
        Get
            Return Item(_owner.Caret.LineNumber)
        End Get
    End Property

    Public Iterator Function GetEnumerator() As IEnumerator(Of Line) Implements IEnumerable(Of Line).GetEnumerator
        For i As Integer = 0 To _owner.LineCount - 1
            Yield Item(i)
        Next
    End Function

    Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class

''' <summary>A span of the text from Start up to End.</summary>
Public Class Range
    Private ReadOnly _owner As Scintilla
    Friend ReadOnly Start, [End] As Integer

    Friend Sub New(owner As Scintilla, start As Integer, [end] As Integer)
        _owner = owner
        Me.Start = start
        Me.End = [end]
    End Sub

    ''' <summary>Setting replaces the span in the editor (one undo step).</summary>
    Public Property Text As String
        Get
            Return _owner.Text.Substring(Start, [End] - Start)
        End Get
        Set(value As String)
            _owner.ReplaceRange(Start, [End] - Start, value)
        End Set
    End Property

    Public ReadOnly Property StartingLine As Line
        Get
            Return _owner.Lines(_owner.LineFromPosition(Start))
        End Get
    End Property

    Public ReadOnly Property EndingLine As Line
        Get
            Return _owner.Lines(_owner.LineFromPosition([End]))
        End Get
    End Property

    Public Sub [Select]()
        _owner.SelectRange(Start, [End] - Start)
    End Sub
End Class

Public Class SelectionInfo
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Public ReadOnly Property Range As Range
        Get
            Return New Range(_owner, _owner.Box.SelectionStart, _owner.Box.SelectionStart + _owner.Box.SelectionLength)
        End Get
    End Property

    Public Sub SelectAll()
        _owner.Box.SelectAll()
    End Sub
End Class

Public Class CaretInfo
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    ''' <summary>The caret's 0-based line.</summary>
    Public ReadOnly Property LineNumber As Integer
        Get
            Return _owner.LineFromPosition(_owner.Box.SelectionStart)
        End Get
    End Property

    ' Rendered by the native control only; kept as settings.
    Public Property BlinkRate As Integer = 530
    Public Property Style As CaretStyle = CaretStyle.Line
    Public Property Width As Integer = 1
    Public Property HighlightCurrentLine As Boolean
    Public Property CurrentLineBackgroundColor As Color = Color.Yellow
End Class

#End Region

#Region "Markers and margins"

Public Class Marker
    Friend Image As Bitmap

    Friend Sub New(number As Integer)
        Me.Number = number
    End Sub

    Public ReadOnly Property Number As Integer

    Public ReadOnly Property Mask As Integer
        Get
            Return 1 << Number
        End Get
    End Property

    ''' <summary>Draws the marker with this image, <paramref name="transparentColor"/> left out.</summary>
    Public Sub SetImage(image As Image, transparentColor As Color)
        Me.Image = New Bitmap(image)
        Me.Image.MakeTransparent(transparentColor)
    End Sub
End Class

Public Class MarkerCollection
    Private ReadOnly _owner As Scintilla
    Private ReadOnly _markers As Marker() = Enumerable.Range(0, 32).Select(Function(n) New Marker(n)).ToArray()

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Default Public ReadOnly Property Item(number As Integer) As Marker
        Get
            Return _markers(number)
        End Get
    End Property

    Public Sub DeleteAll(number As Integer)
        For Each line As Integer In _owner.MarkerMasks.Keys.ToList()
            _owner.Lines(line).DeleteMarker(number)
        Next
    End Sub

    ''' <summary>The first line after the caret's line holding a marker of <paramref name="mask"/>, or Nothing.</summary>
    Public Function FindNextMarker(mask As Integer) As Line
        Dim c As Integer = _owner.Caret.LineNumber
        Dim found As IEnumerable(Of Integer) = From kv In _owner.MarkerMasks Where kv.Key > c AndAlso (kv.Value And mask) <> 0 Select kv.Key
        Return If(found.Any(), _owner.Lines(found.Min()), Nothing)
    End Function

    ''' <summary>The nearest line before the caret's line holding a marker of <paramref name="mask"/>, or Nothing.</summary>
    Public Function FindPreviousMarker(mask As Integer) As Line
        Dim c As Integer = _owner.Caret.LineNumber
        Dim found As IEnumerable(Of Integer) = From kv In _owner.MarkerMasks Where kv.Key < c AndAlso (kv.Value And mask) <> 0 Select kv.Key
        Return If(found.Any(), _owner.Lines(found.Max()), Nothing)
    End Function
End Class

''' <summary>A strip of the left margin: 0 shows line numbers, 1 markers, 2 fold glyphs.</summary>
Public Class Margin
    Private ReadOnly _owner As Scintilla
    Private _width As Integer

    Friend Sub New(owner As Scintilla, width As Integer)
        _owner = owner
        _width = width
    End Sub

    Public Property Width As Integer
        Get
            Return _width
        End Get
        Set(value As Integer)
            _width = Math.Max(0, value)
            _owner.Margins.Layout()
        End Set
    End Property

    ''' <summary>Only a marker margin's clicks toggle bookmarks in the host.</summary>
    Public Property IsMarkerMargin As Boolean
    ''' <summary>Clicks raise MarginClick only on a clickable margin.</summary>
    Public Property IsClickable As Boolean
End Class

Public Class MarginCollection
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
        Margin0 = New Margin(owner, 0)
        Margin1 = New Margin(owner, 16)
        Margin2 = New Margin(owner, 0)
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Margin
        Get
            Return {Margin0, Margin1, Margin2}(index)
        End Get
    End Property

    Public ReadOnly Property Margin0 As Margin
    Public ReadOnly Property Margin1 As Margin
    Public ReadOnly Property Margin2 As Margin

    Friend Sub Layout()
        _owner.Strip.Width = Margin0.Width + Margin1.Width + Margin2.Width
        _owner.Strip.Invalidate()
    End Sub
End Class

#End Region

#Region "Styles"

''' <summary>Colours and font of one kind of token; Lexing.Colorize applies changes.</summary>
Public Class Style
    Public Property ForeColor As Color = Color.Black
    Public Property BackColor As Color = Color.White
    Public Property FontName As String = FontFamily.GenericMonospace.Name
    Friend Size As Single = 10
    Public Property Bold As Boolean
    Public Property Italic As Boolean
    Public Property Underline As Boolean

    Friend ReadOnly Property Flags As FontStyle
        Get
            Return If(Bold, FontStyle.Bold, FontStyle.Regular) Or If(Italic, FontStyle.Italic, FontStyle.Regular) Or If(Underline, FontStyle.Underline, FontStyle.Regular)
        End Get
    End Property

    ''' <summary>Setting takes the font's name, size and weight/slant/underline.</summary>
    Public Property Font As Font
        Get
            Return New Font(FontName, Size, Flags)
        End Get
        Set(value As Font)
            FontName = value.Name
            Size = value.SizeInPoints
            Bold = value.Bold
            Italic = value.Italic
            Underline = value.Underline
        End Set
    End Property
End Class

''' <summary>Styles by name, e.g. "HTML.TAG"; a name not yet used gets a new default style.</summary>
Public Class StyleCollection
    Private ReadOnly _styles As New Dictionary(Of String, Style)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New()
        Dim colours As Color() = {Color.Black, Color.Blue, Color.Red, Color.Purple, Color.Purple, Color.Green, Color.Green, Color.Blue, Color.Purple}
        For i As Integer = 0 To colours.Length - 1
            Item(Scintilla.StyleNames(i)).ForeColor = colours(i)
        Next
    End Sub

    Default Public ReadOnly Property Item(name As String) As Style
        Get
            If Not _styles.ContainsKey(name) Then _styles(name) = New Style
            Return _styles(name)
        End Get
    End Property
End Class

#End Region

#Region "Settings"

''' <summary>Rendered by the native control only; kept as settings.</summary>
Public Class FoldingSettings
    Public Property MarkerScheme As FoldMarkerScheme = FoldMarkerScheme.BoxPlusMinus
    Public Property Flags As FoldFlag
    Public Property UseCompactFolding As Boolean
End Class

''' <summary>Kept as settings; the native control renders them.</summary>
Public Class IndentationSettings
    Public Property ShowGuides As Boolean
    Public Property SmartIndentType As SmartIndent
    Public Property TabWidth As Integer = 8
End Class

Public Class LexingSettings
    Private ReadOnly _owner As Scintilla
    Private _lexer As Lexer

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    ''' <summary>Xml colours tags, attributes, strings and comments; VBScript colours comments, keywords and strings.</summary>
    Public Property Lexer As Lexer
        Get
            Return _lexer
        End Get
        Set(value As Lexer)
            _lexer = value
            Colorize()
        End Set
    End Property

    ''' <summary>Re-colours the whole text with the current styles.</summary>
    Public Sub Colorize()
        _owner.Relex()
        _owner.Restyle()
    End Sub

    ' Native lexer names and comment prefixes; kept as settings.
    Public Property LexerName As String
    Public Property LineCommentPrefix As String
    Public Property StreamCommentPrefix As String
    Public Property StreamCommentSufix As String
End Class

''' <summary>Rendered by the native control only; kept as settings.</summary>
Public Class LineWrapSettings
    Public Property Mode As WrapMode
    Public Property LayoutCache As LineCache
End Class

Public Class LongLinesSettings
    Public Property EdgeColor As Color = Color.Silver
End Class

Public Class ConfigurationManager
    Public Property Language As String
End Class

Public Class NativeInterface
    Friend PopUp As Boolean = True

    ''' <summary>Whether the native context menu is used; the host's ContextMenuStrip is used here anyway.</summary>
    Public Sub UsePopUp(value As Boolean)
        PopUp = value
    End Sub
End Class

#End Region

#Region "AutoComplete, snippets, undo and clipboard"

''' <summary>Typing a trigger character offers the ListString words that begin with the word typed.</summary>
Public Class AutoComplete
    Friend Images As ImageList

    Friend Sub New()
    End Sub

    ''' <summary>Space-separated words, each optionally ending in "?n" (image n of RegisterImages).</summary>
    Public Property ListString As String = ""
    Public Property TriggerChars As List(Of String)
    Public Property IsCaseSensitive As Boolean = True

    Public Sub RegisterImages(list As ImageList, transparentColor As Color)
        Images = list
    End Sub
End Class

Public Class Snippet
    Public Sub New(shortcut As String, code As String)
        Me.Shortcut = shortcut
        Me.Code = code
    End Sub

    Public Property Shortcut As String
    ''' <summary>Inserted text; "$caret$" marks where the caret goes.</summary>
    Public Property Code As String
End Class

Public Class SnippetManager
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Public ReadOnly Property List As New List(Of Snippet)

    ''' <summary>Replaces the selection with the snippet's code and puts the caret where "$caret$" stood.</summary>
    Public Sub InsertSnippet(snippet As Snippet)
        Dim code As String = snippet.Code.Replace(vbCrLf, vbLf)
        Dim at As Integer = code.IndexOf("$caret$")
        code = code.Replace("$caret$", "")
        Dim start As Integer = _owner.Box.SelectionStart
        _owner.ReplaceRange(start, _owner.Box.SelectionLength, code)
        If at >= 0 AndAlso Not _owner.IsReadOnly Then _owner.Box.Select(start + at, 0)
    End Sub

    ''' <summary>Offers List at the caret; Enter, Tab or a double-click inserts the chosen snippet.</summary>
    Public Sub ShowSnippetList()
        _owner.ShowPopup(List.ToArray())
        _owner.Box.Focus()
    End Sub
End Class

''' <summary>Undo keeps its own stack of text snapshots, one per edit.</summary>
Public Class UndoRedoActions
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Public Sub Undo()
        _owner.StepUndo(_owner.UndoStack, _owner.RedoStack)
    End Sub

    Public Sub Redo()
        _owner.StepUndo(_owner.RedoStack, _owner.UndoStack)
    End Sub

    Public Sub EmptyUndoBuffer()
        _owner.UndoStack.Clear()
        _owner.RedoStack.Clear()
    End Sub
End Class

''' <summary>Plain-text clipboard commands.</summary>
Public Class ClipboardActions
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    Public Sub Cut()
        Copy()
        _owner.ReplaceRange(_owner.Box.SelectionStart, _owner.Box.SelectionLength, "")
    End Sub

    Public Sub Copy()
        If _owner.Box.SelectionLength > 0 Then System.Windows.Forms.Clipboard.SetText(_owner.Box.SelectedText)
    End Sub

    Public Sub Paste()
        If System.Windows.Forms.Clipboard.ContainsText() Then _owner.ReplaceRange(_owner.Box.SelectionStart, _owner.Box.SelectionLength, System.Windows.Forms.Clipboard.GetText())
    End Sub
End Class

#End Region

#Region "Event arguments and enums"

Public Class MarginClickEventArgs
    Inherits EventArgs

    Friend Sub New(margin As Margin, line As Line)
        Me.Margin = margin
        Me.Line = line
    End Sub

    Public ReadOnly Property Margin As Margin
    Public ReadOnly Property Line As Line
End Class

Public Class FileDropEventArgs
    Inherits EventArgs

    Friend Sub New(fileNames As String())
        Me.FileNames = fileNames
    End Sub

    Public ReadOnly Property FileNames As String()
End Class

Public Enum CaretStyle
    Invisible
    Line
    Block
End Enum

Public Enum FoldMarkerScheme
    PlusMinus
    Arrow
    BoxPlusMinus
    CirclePlusMinus
End Enum

<Flags>
Public Enum FoldFlag
    LineAfterContracted = 16
End Enum

Public Enum Lexer
    Xml
    VBScript
End Enum

Public Enum LineCache
    None
End Enum

<Flags>
Public Enum SearchFlags
    None = 0
    WholeWord = 2
    WordStart = &H100000
End Enum

Public Enum SmartIndent
    None
    CPP
    Simple
End Enum

Public Enum WrapMode
    None
    Word
    [Char]
End Enum

#End Region
