' Stands in for the ScintillaNet Scintilla control (a wrapper of a native Windows DLL): a managed
' RichTextBox for the text and a painted strip on its left for line numbers, markers and folding.

''' <summary>
''' XML (or VBScript) editing control. Text uses LF line ends; colouring, folding and markers are
''' kept here and rendered into the RichTextBox.
''' </summary>
Public Class Scintilla
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    Public Event MarginClick As EventHandler(Of MarginClickEventArgs)
    Public Event FileDrop As EventHandler(Of FileDropEventArgs)

    Friend ReadOnly Box As New EditBox(Me)
    Friend ReadOnly Strip As New MarginStrip(Me)
    Friend ReadOnly PopupList As New ListBox With {.Visible = False, .DrawMode = DrawMode.OwnerDrawFixed, .ItemHeight = 18, .IntegralHeight = False, .BackColor = SystemColors.Window, .Width = 220}
    Friend ReadOnly SearchBar As New Panel With {.Height = 26, .Dock = DockStyle.Top, .Visible = False}
    Friend ReadOnly SearchText As New TextBox With {.Bounds = New Rectangle(44, 3, 200, 20)}

    Friend Shared ReadOnly StyleNames As String() = {"DEFAULT", "HTML.TAG", "HTML.ATTRIBUTE", "HTML.DOUBLESTRING", "HTML.SINGLESTRING", "HTML.COMMENT", "VBSCRIPT.COMMENT", "VBSCRIPT.KEYWORD", "VBSCRIPT.STRING"}
    Private Const Hidden As Integer = 255
    ''' <summary>Style key of tabs outside comments and strings: DEFAULT's font struck through (a tab draws no stroke), see KerningFonts.</summary>
    Private Const Indent As Integer = 254
    Private Shared ReadOnly VbKeywords As New HashSet(Of String)(("and as byval byref call case const dim do each else elseif end exit false for function if in is loop me new next not nothing or " &
        "private public rem select set step sub then to true until wend while with").Split(" "c), StringComparer.OrdinalIgnoreCase)

    Private _text As String = ""
    Friend LineStarts As New List(Of Integer) From {0}
    Private _charStyles As Byte() = {}
    Private _lineStates As New List(Of Integer) From {0}
    Friend FoldEnds As New Dictionary(Of Integer, Integer)
    Friend Folded As New HashSet(Of Integer)
    Friend MarkerMasks As New Dictionary(Of Integer, Integer)
    Friend UndoStack As New List(Of String), RedoStack As New List(Of String)
    Friend Typed As Char?
    Private _busy, _undoing, _restylePending As Boolean
    Private _zoom As Integer
    Private _searchAnchor As Integer
    Private ReadOnly _fonts As New Dictionary(Of String, Font)

    Public ReadOnly Property AutoComplete As New AutoComplete
    Public ReadOnly Property Caret As New CaretInfo(Me)
    Public ReadOnly Property Clipboard As New ClipboardActions(Me)
    Public ReadOnly Property ConfigurationManager As New ConfigurationManager
    Public ReadOnly Property FindReplace As New FindReplace(Me)
    Public ReadOnly Property Folding As New FoldingSettings
    Public ReadOnly Property [GoTo] As New GoToActions(Me)
    Public ReadOnly Property Indentation As New IndentationSettings
    Public ReadOnly Property Lexing As New LexingSettings(Me)
    Public ReadOnly Property Lines As New LineCollection(Me)
    Public ReadOnly Property LineWrap As New LineWrapSettings
    Public ReadOnly Property LongLines As New LongLinesSettings
    Public ReadOnly Property Margins As New MarginCollection(Me)
    Public ReadOnly Property Markers As New MarkerCollection(Me)
    Public ReadOnly Property NativeInterface As New NativeInterface
    Public ReadOnly Property Printing As New PrintingActions(Me)
    Public ReadOnly Property Selection As New SelectionInfo(Me)
    Public ReadOnly Property Snippets As New SnippetManager(Me)
    Public ReadOnly Property Styles As New StyleCollection
    Public ReadOnly Property UndoRedo As New UndoRedoActions(Me)

    ''' <summary>True once the text changed by an edit or by setting Text; the host clears it.</summary>
    Public Property Modified As Boolean

    ''' <summary>Brace matching is drawn by the native control only; kept as a setting.</summary>
    Public Property IsBraceMatching As Boolean

    Public Sub New()
        Size = New Size(300, 200)
        Controls.Add(Box)
        Controls.Add(Strip)
        SearchBar.Controls.Add(SearchText)
        SearchBar.Controls.Add(New Label With {.Text = "Find:", .AutoSize = True, .Location = New Point(4, 6)})
        Controls.Add(SearchBar)
        Controls.Add(PopupList)
        AddHandler Box.TextChanged, AddressOf OnBoxTextChanged
        ' Mono drops formatting given to a box before it has a handle (e.g. on a hidden tab page).
        AddHandler Box.HandleCreated, Sub() RestyleLater()
        AddHandler Box.VScroll, Sub() Strip.Invalidate()
        AddHandler Box.Resize, Sub() Strip.Invalidate()
        AddHandler Box.MouseDown, Sub() PopupList.Visible = False
        AddHandler Box.Enter, Sub() SearchBar.Visible = False
        AddHandler Box.DragEnter, AddressOf OnBoxDragOver
        AddHandler Box.DragOver, AddressOf OnBoxDragOver
        AddHandler Box.DragDrop, AddressOf OnBoxDragDrop
        AddHandler PopupList.DrawItem, AddressOf OnPopupDrawItem
        AddHandler PopupList.DoubleClick, Sub() CommitPopup()
        AddHandler SearchText.TextChanged, Sub() SearchStep(_searchAnchor)
        AddHandler SearchText.KeyDown, AddressOf OnSearchKeyDown
        Margins.Layout()
        Box.Font = FontOf(0)
    End Sub

    ''' <summary>Sets Mono's table of kerning fonts aside for one that never takes the tabs' font.</summary>
    Shared Sub New()
        GetType(RichTextBox).Assembly.GetType("System.Windows.Forms.Line")?.GetField("kerning_fonts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.SetValue(Nothing, New KerningFonts())
    End Sub

#Region "Text and editing"

    Public Overrides Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            ' Unlike Scintilla, which stores text with the line ends it is given, this stub turns
            ' every CR LF and lone CR into LF before the text reaches the box, so Text may read
            ' back different from what was set.
            Box.Text = If(value, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return Box.ReadOnly
        End Get
        Set(value As Boolean)
            Box.ReadOnly = value
            ' Only the box's background is reset here; Scintilla itself keeps its colours when
            ' made read-only.
            Box.BackColor = SystemColors.Window
        End Set
    End Property

    Public Overrides Property AllowDrop As Boolean
        Get
            Return Box.AllowDrop
        End Get
        Set(value As Boolean)
            Box.AllowDrop = value
        End Set
    End Property

    ''' <summary>Font size steps added to every style; 0 is the default.</summary>
    Public Property Zoom As Integer
        Get
            Return _zoom
        End Get
        Set(value As Integer)
            _zoom = Math.Max(-10, Math.Min(20, value))
            Restyle()
        End Set
    End Property

    Public Sub ZoomIn()
        Zoom += 1
    End Sub

    Public Sub ZoomOut()
        Zoom -= 1
    End Sub

    Friend ReadOnly Property LineCount As Integer
        Get
            Return LineStarts.Count
        End Get
    End Property

    Friend Function LineFromPosition(pos As Integer) As Integer
        Dim i As Integer = LineStarts.BinarySearch(pos)
        Return If(i >= 0, i, (Not i) - 1)
    End Function

    Friend Function LineEnd(line As Integer) As Integer
        Return If(line + 1 < LineStarts.Count, LineStarts(line + 1) - 1, _text.Length)
    End Function

    ''' <summary>The one way edits other than setting Text reach the box; read-only text is left alone.</summary>
    Friend Sub ReplaceRange(start As Integer, length As Integer, value As String)
        If IsReadOnly Then Return
        Box.Select(start, length)
        Box.SelectedText = value.Replace(vbCrLf, vbLf)
    End Sub

    Friend Sub SelectRange(start As Integer, length As Integer)
        Box.Select(start, length)
        Box.ScrollToCaret()
    End Sub

    ''' <summary>Moves one text snapshot between the undo and redo stacks, changing only the span that differs.</summary>
    Friend Sub StepUndo(source As List(Of String), target As List(Of String))
        If source.Count = 0 OrElse IsReadOnly Then Return
        Dim t As String = source(source.Count - 1)
        source.RemoveAt(source.Count - 1)
        target.Add(_text)
        Dim p, s As Integer
        Diff(_text, t, p, s)
        _undoing = True
        ReplaceRange(p, _text.Length - p - s, t.Substring(p, t.Length - p - s))
        _undoing = False
    End Sub

    Private Shared Sub Diff(a As String, b As String, ByRef p As Integer, ByRef s As Integer)
        Dim n As Integer = Math.Min(a.Length, b.Length)
        p = 0
        While p < n AndAlso a(p) = b(p) : p += 1 : End While
        s = 0
        While s < n - p AndAlso a(a.Length - 1 - s) = b(b.Length - 1 - s) : s += 1 : End While
    End Sub

    Private Sub OnBoxTextChanged(sender As Object, e As EventArgs)
        If _busy Then Return
        Dim t As String = Box.Text
        If t = _text Then Return
        Dim p, s As Integer
        Diff(_text, t, p, s)
        If Not _undoing Then
            UndoStack.Add(_text)
            ' Unlike Scintilla, whose undo history has no fixed length, this stub keeps at most
            ' 500 whole-text snapshots and drops the oldest, so edits older than that cannot be
            ' undone.
            If UndoStack.Count > 500 Then UndoStack.RemoveAt(0)
            RedoStack.Clear()
        End If
        Dim fromLine As Integer = LineFromPosition(p)
        Dim delta As Integer = CountLf(t, p, t.Length - s) - CountLf(_text, p, _text.Length - s)
        If delta <> 0 Then ShiftLines(If(p = LineStarts(fromLine) AndAlso delta > 0, fromLine - 1, fromLine), delta)
        Dim oldStates As List(Of Integer) = _lineStates
        _text = t
        Relex()
        ' This stub sets Modified on every change, undo and redo included; Scintilla instead
        ' clears it when undo or redo returns to the save point.
        Modified = True
        Dim k As Integer = LineFromPosition(t.Length - s) + 1
        While k < LineCount AndAlso k - delta >= 0 AndAlso k - delta < oldStates.Count AndAlso _lineStates(k) <> oldStates(k - delta)
            k += 1
        End While
        If k - fromLine > 40 OrElse Folded.Count > 0 Then Restyle() Else KeepView(Sub() RestyleRange(LineStarts(fromLine), Math.Min(_text.Length, LineEnd(k - 1) + 1)))
        UpdatePopup()
        Strip.Invalidate()
        OnTextChanged(EventArgs.Empty)
    End Sub

    Private Shared Function CountLf(t As String, a As Integer, b As Integer) As Integer
        Dim n As Integer = 0
        For i As Integer = a To b - 1
            If t(i) = vbLf Then n += 1
        Next
        Return n
    End Function

    ''' <summary>Keeps markers and folds on their text when lines after <paramref name="line"/> move.</summary>
    Private Sub ShiftLines(line As Integer, delta As Integer)
        Dim m As New Dictionary(Of Integer, Integer)
        For Each kv As KeyValuePair(Of Integer, Integer) In MarkerMasks
            Dim n As Integer = If(kv.Key <= line, kv.Key, Math.Max(line, kv.Key + delta))
            If n < 0 Then Continue For
            m(n) = If(m.ContainsKey(n), m(n), 0) Or kv.Value
        Next
        MarkerMasks = m
        Folded = New HashSet(Of Integer)(From f In Folded Where f <= line OrElse f + delta > line Select If(f <= line, f, f + delta))
    End Sub

    Friend Function WordBeforeCaret() As String
        Dim i As Integer = Box.SelectionStart
        While i > 0 AndAlso IsWordChar(_text(i - 1)) : i -= 1 : End While
        Return _text.Substring(i, Box.SelectionStart - i)
    End Function

    Friend Shared Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c
    End Function

    Friend Function HandleKey(keyData As Keys) As Boolean
        If PopupList.Visible Then
            Select Case keyData
                Case Keys.Up, Keys.Down
                    PopupList.SelectedIndex = Math.Max(0, Math.Min(PopupList.Items.Count - 1, PopupList.SelectedIndex + If(keyData = Keys.Up, -1, 1)))
                    Return True
                Case Keys.Enter, Keys.Tab
                    CommitPopup()
                    Return True
                Case Keys.Escape
                    PopupList.Visible = False
                    Return True
            End Select
        End If
        Select Case keyData
            Case Keys.Control Or Keys.Z : UndoRedo.Undo()
            Case Keys.Control Or Keys.Y : UndoRedo.Redo()
            Case Keys.Control Or Keys.V, Keys.Shift Or Keys.Insert : Clipboard.Paste()
            Case Else : Return False
        End Select
        Return True
    End Function

#End Region

#Region "AutoComplete and snippet list"

    Private Sub UpdatePopup()
        Dim c As Char? = Typed
        Typed = Nothing
        Dim triggers As List(Of String) = AutoComplete.TriggerChars
        If c.HasValue AndAlso ((triggers IsNot Nothing AndAlso triggers.Contains(c.Value.ToString())) OrElse
                               (PopupList.Visible AndAlso TypeOf PopupList.Items(0) Is String AndAlso (IsWordChar(c.Value) OrElse c.Value = ChrW(8)))) Then
            Dim prefix As String = WordBeforeCaret()
            Dim cmp As StringComparison = If(AutoComplete.IsCaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            ShowPopup((From w In If(AutoComplete.ListString, "").Split(" "c) Where w <> "" AndAlso WordOf(w).StartsWith(prefix, cmp)).Cast(Of Object).ToArray())
        Else
            PopupList.Visible = False
        End If
    End Sub

    ''' <summary>A list word without its "?n" image suffix.</summary>
    Private Shared Function WordOf(entry As String) As String
        Dim q As Integer = entry.LastIndexOf("?"c)
        Return If(q > 0, entry.Substring(0, q), entry)
    End Function

    Friend Sub ShowPopup(items As Object())
        PopupList.Visible = False
        If items.Length = 0 Then Return
        PopupList.Items.Clear()
        PopupList.Items.AddRange(items)
        PopupList.SelectedIndex = 0
        PopupList.Height = Math.Min(8, items.Length) * PopupList.ItemHeight + 4
        Dim pt As Point = Box.GetPositionFromCharIndex(Box.SelectionStart)
        Dim y As Integer = Box.Top + pt.Y + FontOf(0).Height + 2
        If y + PopupList.Height > Height Then y = Math.Max(0, Box.Top + pt.Y - PopupList.Height - 2)
        PopupList.Location = New Point(Math.Min(Box.Left + pt.X, Math.Max(0, Width - PopupList.Width)), y)
        PopupList.Visible = True
        PopupList.BringToFront()
    End Sub

    Private Sub CommitPopup()
        Dim item As Object = PopupList.SelectedItem
        PopupList.Visible = False
        Box.Focus()
        If item Is Nothing Then Return
        If TypeOf item Is Snippet Then
            Snippets.InsertSnippet(DirectCast(item, Snippet))
        Else
            Dim prefix As String = WordBeforeCaret()
            ReplaceRange(Box.SelectionStart - prefix.Length, prefix.Length, WordOf(CStr(item)))
        End If
    End Sub

    Private Sub OnPopupDrawItem(sender As Object, e As DrawItemEventArgs)
        If e.Index < 0 Then Return
        e.DrawBackground()
        Dim item As Object = PopupList.Items(e.Index)
        Dim label As String = If(TypeOf item Is Snippet, DirectCast(item, Snippet).Shortcut, WordOf(CStr(item)))
        Dim q As Integer = label.Length + 1, images As ImageList = AutoComplete.Images, n As Integer
        If images IsNot Nothing AndAlso TypeOf item Is String AndAlso q < CStr(item).Length AndAlso Integer.TryParse(CStr(item).Substring(q), n) AndAlso n >= 0 AndAlso n < images.Images.Count Then
            e.Graphics.DrawImage(images.Images(n), e.Bounds.X + 1, e.Bounds.Y + 1, 16, 16)
        End If
        TextRenderer.DrawText(e.Graphics, label, PopupList.Font, New Point(e.Bounds.X + 19, e.Bounds.Y + 2), e.ForeColor)
    End Sub

#End Region

#Region "Search"

    ''' <summary>Start positions of every match, in text order.</summary>
    Friend Function Matches(what As String, flags As SearchFlags, matchCase As Boolean) As List(Of Integer)
        Dim found As New List(Of Integer)
        If String.IsNullOrEmpty(what) Then Return found
        Dim cmp As StringComparison = If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Dim i As Integer = _text.IndexOf(what, cmp)
        While i >= 0
            Dim e As Integer = i + what.Length
            Dim startOk As Boolean = i = 0 OrElse Not IsWordChar(_text(i - 1))
            Dim endOk As Boolean = e = _text.Length OrElse Not IsWordChar(_text(e))
            If ((flags And (SearchFlags.WholeWord Or SearchFlags.WordStart)) = 0 OrElse startOk) AndAlso ((flags And SearchFlags.WholeWord) = 0 OrElse endOk) Then
                found.Add(i)
                i = e
            Else
                i += 1
            End If
            i = If(i < _text.Length, _text.IndexOf(what, i, cmp), -1)
        End While
        Return found
    End Function

    ''' <summary>The match after (or before) the selection, wrapping around the text.</summary>
    Friend Function FindFrom(what As String, backward As Boolean, flags As SearchFlags, matchCase As Boolean) As Range
        Dim all As List(Of Integer) = Matches(what, flags, matchCase)
        If all.Count = 0 Then Return Nothing
        Dim at As Integer
        If backward Then
            at = all.FindLastIndex(Function(i) i < Box.SelectionStart)
            If at < 0 Then at = all.Count - 1
        Else
            at = all.FindIndex(Function(i) i >= Box.SelectionStart + Box.SelectionLength)
            If at < 0 Then at = 0
        End If
        Return New Range(Me, all(at), all(at) + what.Length)
    End Function

    Friend Sub ShowSearchBar()
        _searchAnchor = Box.SelectionStart
        SearchBar.Visible = True
        SearchText.SelectAll()
        SearchText.Focus()
    End Sub

    Private Sub SearchStep(from As Integer)
        Box.Select(from, 0)
        Dim r As Range = FindFrom(SearchText.Text, False, SearchFlags.None, False)
        SearchText.BackColor = If(r Is Nothing AndAlso SearchText.Text <> "", Color.MistyRose, SystemColors.Window)
        If r IsNot Nothing Then r.Select()
    End Sub

    Private Sub OnSearchKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            SearchStep(Box.SelectionStart + Box.SelectionLength)
        ElseIf e.KeyCode = Keys.Escape Then
            Box.Focus()
        Else
            Return
        End If
        e.Handled = True
        e.SuppressKeyPress = True
    End Sub

#End Region

#Region "Lexing, styling and folding"

    ''' <summary>Recomputes line starts, per-character styles, per-line lexer states and fold points.</summary>
    Friend Sub Relex()
        Dim t As String = _text
        LineStarts = New List(Of Integer) From {0}
        _charStyles = New Byte(t.Length - 1) {}
        For i As Integer = 0 To t.Length - 1
            If t(i) = vbLf Then LineStarts.Add(i + 1)
            If t(i) = vbTab Then _charStyles(i) = Indent
        Next
        Dim states(t.Length) As Byte
        FoldEnds = New Dictionary(Of Integer, Integer)
        ' Only Lexer.Xml gets the XML lexer; every other lexer value is styled with the small
        ' VBScript lexer, unlike Scintilla, which has a lexer of its own for each value.
        If Lexing.Lexer = Lexer.Xml Then LexXml(t, states) Else LexVb(t)
        _lineStates = (From p In LineStarts Select CInt(states(p))).ToList()
        Folded.RemoveWhere(Function(f) Not FoldEnds.ContainsKey(f))
    End Sub

    Private Sub Mark(a As Integer, n As Integer, style As Integer)
        For i As Integer = a To Math.Min(a + n, _charStyles.Length) - 1
            _charStyles(i) = CByte(style)
        Next
    End Sub

    ' States: 0 text, 1 inside a tag, 2 comment, 3 "string", 4 'string'.
    Private Sub LexXml(t As String, states As Byte())
        Dim state As Integer = 0, i As Integer = 0, line As Integer = 0
        Dim open As New List(Of KeyValuePair(Of String, Integer))
        Dim pending As String = Nothing
        While i < t.Length
            states(i) = CByte(state)
            Dim c As Char = t(i)
            If c = vbLf Then line += 1
            Select Case state
                Case 0
                    If String.CompareOrdinal(t, i, "<!--", 0, 4) = 0 Then
                        Mark(i, 4, 5) : i += 4 : state = 2 : Continue While
                    ElseIf c = "<"c Then
                        Dim j As Integer = i + 1
                        Dim kind As Char = If(j < t.Length, t(j), " "c)
                        If kind = "/"c OrElse kind = "?"c OrElse kind = "!"c Then j += 1
                        Dim n As Integer = j
                        While j < t.Length AndAlso (IsWordChar(t(j)) OrElse ":.-".IndexOf(t(j)) >= 0) : j += 1 : End While
                        Dim name As String = t.Substring(n, j - n)
                        pending = If(n = i + 1, name, Nothing)
                        If kind = "/"c Then
                            Dim k As Integer = open.FindLastIndex(Function(o) o.Key = name)
                            If k >= 0 Then
                                Dim head As Integer = open(k).Value
                                If line > head Then FoldEnds(head) = Math.Max(line, If(FoldEnds.ContainsKey(head), FoldEnds(head), 0))
                                open.RemoveRange(k, open.Count - k)
                            End If
                        End If
                        Mark(i, j - i, 1) : i = j : state = 1 : Continue While
                    End If
                Case 1
                    If c = ">"c Then
                        If pending IsNot Nothing Then open.Add(New KeyValuePair(Of String, Integer)(pending, line))
                        Mark(i, 1, 1) : state = 0
                    ElseIf (c = "/"c OrElse c = "?"c) AndAlso i + 1 < t.Length AndAlso t(i + 1) = ">"c Then
                        Mark(i, 2, 1) : i += 2 : state = 0 : pending = Nothing : Continue While
                    ElseIf c = """"c OrElse c = "'"c Then
                        state = If(c = """"c, 3, 4) : Mark(i, 1, state)
                    ElseIf IsWordChar(c) OrElse ":.-".IndexOf(c) >= 0 Then
                        Mark(i, 1, 2)
                    End If
                Case 2
                    If String.CompareOrdinal(t, i, "-->", 0, 3) = 0 Then Mark(i, 3, 5) : i += 3 : state = 0 : Continue While
                    Mark(i, 1, 5)
                Case Else
                    Mark(i, 1, state)
                    If c = If(state = 3, """"c, "'"c) Then state = 1
            End Select
            i += 1
        End While
        states(t.Length) = CByte(state)
    End Sub

    Private Sub LexVb(t As String)
        Dim i As Integer = 0
        While i < t.Length
            Dim c As Char = t(i), j As Integer = i + 1
            If c = "'"c Then
                j = t.IndexOf(vbLf, i) : If j < 0 Then j = t.Length
                Mark(i, j - i, 6)
            ElseIf c = """"c Then
                While j < t.Length AndAlso t(j) <> """"c AndAlso t(j) <> vbLf : j += 1 : End While
                j = Math.Min(j + 1, t.Length)
                Mark(i, j - i, 8)
            ElseIf Char.IsLetter(c) Then
                While j < t.Length AndAlso IsWordChar(t(j)) : j += 1 : End While
                Dim word As String = t.Substring(i, j - i)
                If word.Equals("rem", StringComparison.OrdinalIgnoreCase) Then
                    j = t.IndexOf(vbLf, i) : If j < 0 Then j = t.Length
                    Mark(i, j - i, 6)
                ElseIf VbKeywords.Contains(word) Then
                    Mark(i, j - i, 7)
                End If
            End If
            i = j
        End While
    End Sub

    Friend Function HiddenLines() As Boolean()
        Dim h(LineCount - 1) As Boolean
        For Each f As Integer In Folded
            For l As Integer = f + 1 To Math.Min(FoldEnds(f), LineCount - 1)
                h(l) = True
            Next
        Next
        Return h
    End Function

    Friend Function FontOf(key As Integer) As Font
        Dim st As Style = Styles(StyleNames(If(key >= Indent, 0, key)))
        ' Folded lines stay in the box as 1-point text in the background colour, so they still
        ' take a thin sliver of height and can be reached by the caret or a selection; Scintilla
        ' removes folded lines from view entirely.
        Dim size As Single = If(key = Hidden, 1, Math.Max(1, st.Size + _zoom))
        Dim fs As FontStyle = st.Flags Or If(key = Indent, FontStyle.Strikeout, FontStyle.Regular)
        Dim id As String = st.FontName & "|" & size & "|" & fs
        If Not _fonts.ContainsKey(id) Then
            _fonts(id) = New Font(st.FontName, size, fs)
            If key = Indent Then KerningFonts.TabFonts.Add(_fonts(id).GetHashCode())
        End If
        Return _fonts(id)
    End Function

    ''' <summary>Applies the styles of one span through the selection; used after typing while nothing is folded.</summary>
    Private Sub RestyleRange(a As Integer, b As Integer)
        Dim i As Integer = a
        While i < b
            ' Runs stop short of line ends: formatting a line end makes Mono's box misplace the caret.
            If _text(i) = vbLf Then i += 1 : Continue While
            Dim k As Integer = _charStyles(i), j As Integer = i + 1
            While j < b AndAlso _text(j) <> vbLf AndAlso _charStyles(j) = k : j += 1 : End While
            Dim st As Style = Styles(StyleNames(If(k = Indent, 0, k)))
            Box.Select(i, j - i)
            Box.SelectionFont = FontOf(k)
            Box.SelectionColor = st.ForeColor
            Box.SelectionBackColor = st.BackColor
            ' Mono takes a line's first tag for its measuring, and formatting leaves an empty tag of the old font first.
            If k = Indent AndAlso (i = 0 OrElse _text(i - 1) = vbLf) Then Box.Select(i, 0) : Box.SelectionFont = FontOf(k)
            i = j
        End While
    End Sub

    ''' <summary>Runs a restyle that moves the selection, then brings back the selection and the top line.</summary>
    Private Sub KeepView(restyle As Action)
        _busy = True
        Dim ss As Integer = Box.SelectionStart, sl As Integer = Box.SelectionLength
        Dim top As Integer = LineStarts(LineFromPosition(Box.GetCharIndexFromPosition(New Point(1, 1))))
        restyle()
        Box.Select(Box.TextLength, 0) : Box.ScrollToCaret()
        Box.Select(top, 0) : Box.ScrollToCaret()
        Box.Select(ss, sl) : Box.ScrollToCaret()
        _busy = False
    End Sub

    ''' <summary>Re-renders the whole text as RTF with the current styles, zoom and folds, keeping selection and top line.</summary>
    Friend Sub Restyle()
        _restylePending = False
        Dim fonts As New List(Of String), colors As New List(Of Color)
        Dim fmt(Hidden) As String
        For k As Integer = 0 To StyleNames.Length + 1
            Dim key As Integer = If(k < StyleNames.Length, k, If(k = StyleNames.Length, Hidden, Indent))
            Dim st As Style = Styles(StyleNames(If(k < StyleNames.Length, k, 0)))
            If Not fonts.Contains(st.FontName) Then fonts.Add(st.FontName)
            Dim fore As Color = If(key = Hidden, Box.BackColor, st.ForeColor), back As Color = If(key = Hidden, Box.BackColor, st.BackColor)
            If Not colors.Contains(fore) Then colors.Add(fore)
            If Not colors.Contains(back) Then colors.Add(back)
            fmt(key) = String.Format("\f{0}\fs{1}\cf{2}\highlight{3}{4}{5}{6}{7} ", fonts.IndexOf(st.FontName), CInt(FontOf(key).SizeInPoints * 2),
                                     colors.IndexOf(fore) + 1, colors.IndexOf(back) + 1, If(st.Bold, "\b", "\b0"), If(st.Italic, "\i", "\i0"), If(st.Underline, "\ul", "\ulnone"), If(key = Indent, "\strike", "\strike0"))
        Next
        Dim sb As New System.Text.StringBuilder("{\rtf1\ansi\deff0{\fonttbl")
        For i As Integer = 0 To fonts.Count - 1
            sb.Append("{\f").Append(i).Append(" ").Append(fonts(i)).Append(";}")
        Next
        sb.Append("}{\colortbl;")
        For Each c As Color In colors
            sb.AppendFormat("\red{0}\green{1}\blue{2};", c.R, c.G, c.B)
        Next
        sb.Append("}")
        Dim h As Boolean() = HiddenLines(), line As Integer = 0, prev As Integer = -1
        For i As Integer = 0 To _text.Length - 1
            ' Folding works here by restyling every character of a hidden line with the Hidden
            ' key, not by removing the line. The text, line numbers and positions therefore stay
            ' the same as when nothing is folded.
            Dim k As Integer = If(h(line), Hidden, _charStyles(i))
            If k <> prev Then sb.Append(fmt(k)) : prev = k
            Dim c As Char = _text(i)
            Select Case c
                Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                Case vbLf : sb.Append("\par" & vbLf) : line += 1
                Case vbTab : sb.Append("\tab ")
                Case Else
                    If AscW(c) < 127 Then sb.Append(c) Else sb.Append("\u").Append(If(AscW(c) > 32767, AscW(c) - 65536, AscW(c))).Append("?")
            End Select
        Next
        sb.Append("}")
        KeepView(Sub() Box.Rtf = sb.ToString())
        Strip.Invalidate()
    End Sub

    ''' <summary>Coalesces fold toggles (e.g. fold all) into one restyle.</summary>
    Friend Sub RestyleLater()
        If _restylePending Then Return
        _restylePending = True
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() If _restylePending Then Restyle())) Else Restyle()
    End Sub

#End Region

#Region "Margins and drop"

    Private ReadOnly _painted As New List(Of KeyValuePair(Of Integer, Integer))

    Friend Sub PaintStrip(g As Graphics)
        g.Clear(Color.FromArgb(236, 236, 236))
        _painted.Clear()
        Dim h As Boolean() = HiddenLines(), lh As Integer = FontOf(0).Height
        Dim fold As Margin = Margins(2), marks As Margin = Margins(1)
        For i As Integer = LineFromPosition(Box.GetCharIndexFromPosition(New Point(1, 1))) To LineCount - 1
            If h(i) Then Continue For
            Dim y As Integer = Box.GetPositionFromCharIndex(LineStarts(i)).Y
            If y > Strip.Height Then Exit For
            _painted.Add(New KeyValuePair(Of Integer, Integer)(i, y))
            If Margins(0).Width > 0 Then TextRenderer.DrawText(g, (i + 1).ToString(), FontOf(0), New Rectangle(0, y, Margins(0).Width - 3, lh), Color.Gray, TextFormatFlags.Right)
            Dim mask As Integer = If(MarkerMasks.ContainsKey(i), MarkerMasks(i), 0)
            For n As Integer = 0 To 31
                If marks.Width = 0 OrElse (mask And (1 << n)) = 0 Then Continue For
                Dim r As New Rectangle(Margins(0).Width + (marks.Width - Math.Min(lh, marks.Width)) \ 2, y, Math.Min(lh, marks.Width), Math.Min(lh, marks.Width))
                If Markers(n).Image IsNot Nothing Then
                    g.DrawImage(Markers(n).Image, r)
                Else
                    g.FillEllipse(If(n = 1, Brushes.RoyalBlue, Brushes.Red), Rectangle.Inflate(r, -2, -2))
                End If
            Next
            If fold.Width > 0 AndAlso FoldEnds.ContainsKey(i) Then DrawFoldGlyph(g, New Point(Strip.Width - fold.Width \ 2 - 1, y + lh \ 2), Folded.Contains(i))
        Next
    End Sub

    ''' <summary>A boxed minus (expanded) or plus (folded); every Folding.MarkerScheme draws this one.</summary>
    Private Shared Sub DrawFoldGlyph(g As Graphics, c As Point, closed As Boolean)
        Dim r As New Rectangle(c.X - 4, c.Y - 4, 8, 8)
        g.FillRectangle(Brushes.White, r)
        g.DrawRectangle(Pens.DimGray, r)
        g.DrawLine(Pens.Black, r.Left + 2, c.Y, r.Right - 2, c.Y)
        If closed Then g.DrawLine(Pens.Black, c.X, r.Top + 2, c.X, r.Bottom - 2)
    End Sub

    Friend Sub StripMouseDown(e As MouseEventArgs)
        Dim x As Integer = 0, margin As Margin = Nothing
        For i As Integer = 0 To 2
            If e.X >= x AndAlso e.X < x + Margins(i).Width Then margin = Margins(i)
            x += Margins(i).Width
        Next
        Dim hit As Integer = _painted.FindLastIndex(Function(p) p.Value <= e.Y)
        If margin Is Nothing OrElse hit < 0 Then Return
        Dim line As Line = Lines(_painted(hit).Key)
        If margin Is Margins(2) Then line.ToggleFoldExpanded()
        If margin.IsClickable Then RaiseEvent MarginClick(Me, New MarginClickEventArgs(margin, line))
        Strip.Invalidate()
    End Sub

    Private Sub OnBoxDragOver(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent(DataFormats.Text) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub OnBoxDragDrop(sender As Object, e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            RaiseEvent FileDrop(Me, New FileDropEventArgs(CType(e.Data.GetData(DataFormats.FileDrop), String())))
        ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
            ReplaceRange(Box.GetCharIndexFromPosition(Box.PointToClient(New Point(e.X, e.Y))), 0, CStr(e.Data.GetData(DataFormats.Text)))
        End If
    End Sub

#End Region

    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
        Box.ContextMenuStrip = ContextMenuStrip
        MyBase.OnContextMenuStripChanged(e)
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        Box.Focus()
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

End Class

''' <summary>
''' Takes the place of Mono's table of the fonts its text boxes measure as kerning ones (a ligature such as
''' "ffi" is enough to enter one). On a line whose first font is in it, Mono measures the text before each
''' character in one piece, tabs included, and then adds the tabs again. The tabs' own font is never entered,
''' so lines that start with a tab are measured a character at a time.
''' </summary>
Friend Class KerningFonts
    Inherits System.Collections.Hashtable

    Friend Shared ReadOnly TabFonts As New HashSet(Of Integer)

    Public Overrides Sub Add(key As Object, value As Object)
        If Not TabFonts.Contains(CInt(key)) Then MyBase.Add(key, value)
    End Sub
End Class

''' <summary>The RichTextBox inside the control; hands shortcut keys and typed characters to it.</summary>
Friend Class EditBox
    Inherits RichTextBox

    Private ReadOnly _owner As Scintilla

    Public Sub New(owner As Scintilla)
        _owner = owner
        BorderStyle = BorderStyle.None
        Dock = DockStyle.Fill
        AcceptsTab = True
        HideSelection = False
        DetectUrls = False
        WordWrap = False
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Return _owner.HandleKey(keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        _owner.Typed = e.KeyChar
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>Mono's box counts each line end in the selection twice; the selected text's length is right.</summary>
    Public Shadows ReadOnly Property SelectionLength As Integer
        Get
            Return SelectedText.Length
        End Get
    End Property
End Class

''' <summary>The painted strip holding margins 0 (line numbers), 1 (markers) and 2 (folding).</summary>
Friend Class MarginStrip
    Inherits Control

    Private ReadOnly _owner As Scintilla

    Public Sub New(owner As Scintilla)
        _owner = owner
        Dock = DockStyle.Left
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        _owner.PaintStrip(e.Graphics)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        _owner.StripMouseDown(e)
    End Sub
End Class
