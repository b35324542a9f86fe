' Stands in for the ScintillaNet find/replace, go-to and printing members and their dialogs.

''' <summary>Searches are case-insensitive unless the dialog's Match case is ticked.</summary>
Public Class FindReplace
    Private ReadOnly _owner As Scintilla
    Private _window As FindReplaceDialog

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    ''' <summary>The find/replace dialog; MruFind holds its search strings, newest last.</summary>
    Public ReadOnly Property Window As FindReplaceDialog
        Get
            If _window Is Nothing Then _window = New FindReplaceDialog(_owner)
            Return _window
        End Get
    End Property

    ''' <summary>The first match in the text, or Nothing.</summary>
    Public Function Find(text As String) As Range
        Return Find(text, SearchFlags.None)
    End Function

    Public Function Find(text As String, flags As SearchFlags) As Range
        Return FindAll(text, flags).FirstOrDefault()
    End Function

    Public Function FindAll(text As String, flags As SearchFlags) As List(Of Range)
        Return (From i In _owner.Matches(text, flags, False) Select New Range(_owner, i, i + text.Length)).ToList()
    End Function

    ''' <summary>The next match after the selection, wrapping to the top; Nothing if none.</summary>
    Public Function FindNext(text As String) As Range
        Return _owner.FindFrom(text, False, SearchFlags.None, False)
    End Function

    ''' <summary>The match before the selection, wrapping to the bottom; Nothing if none.</summary>
    Public Function FindPrevious(text As String) As Range
        Return _owner.FindFrom(text, True, SearchFlags.None, False)
    End Function

    Public Sub ShowFind()
        Window.ShowFor(False)
    End Sub

    Public Sub ShowReplace()
        Window.ShowFor(True)
    End Sub

    ''' <summary>Shows a search box above the text that selects the next match as you type; Enter finds again, Escape closes.</summary>
    Public Sub IncrementalSearch()
        _owner.ShowSearchBar()
    End Sub
End Class

''' <summary>Modeless find and replace dialog.</summary>
Public Class FindReplaceDialog
    Inherits Form

    Private ReadOnly _owner As Scintilla
    Private ReadOnly _find As New ComboBox, _replace As New ComboBox
    Private ReadOnly _case As New CheckBox With {.Text = "Match case", .AutoSize = True, .Location = New Point(8, 70)}
    Private ReadOnly _word As New CheckBox With {.Text = "Whole word", .AutoSize = True, .Location = New Point(120, 70)}
    Private ReadOnly _status As New Label With {.AutoSize = True, .Location = New Point(8, 100)}
    Private ReadOnly _replaceLabel As New Label With {.Text = "Replace with:", .AutoSize = True, .Location = New Point(8, 40)}
    Private ReadOnly _replaceButtons As New List(Of Button)
    Private ReadOnly _mruReplace As New List(Of String)

    ''' <summary>Strings searched for, newest last.</summary>
    Public ReadOnly Property MruFind As New List(Of String)

    Friend Sub New(owner As Scintilla)
        _owner = owner
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        KeyPreview = True
        ClientSize = New Size(410, 122)
        _find.SetBounds(95, 8, 200, 21)
        _replace.SetBounds(95, 36, 200, 21)
        Controls.AddRange(New Control() {New Label With {.Text = "Find what:", .AutoSize = True, .Location = New Point(8, 12)}, _find, _replaceLabel, _replace, _case, _word, _status})
        AcceptButton = AddButton("Find Next", 6, Sub() FindStep(False))
        AddButton("Find Previous", 33, Sub() FindStep(True))
        _replaceButtons.Add(AddButton("Replace", 60, AddressOf ReplaceOne))
        _replaceButtons.Add(AddButton("Replace All", 87, AddressOf ReplaceAll))
    End Sub

    Private Function AddButton(text As String, y As Integer, handler As Action) As Button
        Dim b As New Button With {.Text = text, .Bounds = New Rectangle(305, y, 97, 24)}
        AddHandler b.Click, Sub() handler()
        Controls.Add(b)
        Return b
    End Function

    Friend Sub ShowFor(replace As Boolean)
        Text = If(replace, "Replace", "Find")
        _replaceLabel.Visible = replace
        _replace.Visible = replace
        _replaceButtons.ForEach(Sub(b) b.Visible = replace)
        Dim sel As String = _owner.Box.SelectedText
        If sel <> "" AndAlso Not sel.Contains(vbLf) Then _find.Text = sel
        If Not Visible Then
            Owner = _owner.FindForm()
            StartPosition = FormStartPosition.Manual
            Location = _owner.PointToScreen(New Point(Math.Max(0, _owner.Width - Width - 20), 20))
            Show()
        End If
        Activate()
        _find.Focus()
    End Sub

    Private ReadOnly Property Flags As SearchFlags
        Get
            Return If(_word.Checked, SearchFlags.WholeWord, SearchFlags.None)
        End Get
    End Property

    Private Shared Sub Remember(list As List(Of String), box As ComboBox)
        Dim t As String = box.Text
        If t = "" Then Return
        list.Remove(t)
        list.Add(t)
        box.Items.Clear()
        box.Items.AddRange(Enumerable.Reverse(list).ToArray())
        box.Text = t
    End Sub

    Private Sub FindStep(backward As Boolean)
        Remember(MruFind, _find)
        Dim r As Range = _owner.FindFrom(_find.Text, backward, Flags, _case.Checked)
        _status.Text = If(r Is Nothing, "Not found: " & _find.Text, "")
        If r IsNot Nothing Then r.Select()
    End Sub

    Private Sub ReplaceOne()
        Remember(_mruReplace, _replace)
        Dim sel As Range = _owner.Selection.Range
        If sel.Text <> "" AndAlso String.Compare(sel.Text, _find.Text, Not _case.Checked) = 0 Then sel.Text = _replace.Text
        FindStep(False)
    End Sub

    ''' <summary>Replaces every match in one edit (one undo step).</summary>
    Private Sub ReplaceAll()
        Remember(MruFind, _find)
        Remember(_mruReplace, _replace)
        Dim all As List(Of Integer) = _owner.Matches(_find.Text, Flags, _case.Checked)
        _status.Text = all.Count & " replaced"
        If all.Count = 0 OrElse _owner.IsReadOnly Then Return
        Dim n As Integer = _find.Text.Length, pos As Integer = all(0)
        Dim sb As New System.Text.StringBuilder
        For Each m As Integer In all
            sb.Append(_owner.Text, pos, m - pos).Append(_replace.Text)
            pos = m + n
        Next
        _owner.ReplaceRange(all(0), pos - all(0), sb.ToString())
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then Hide()
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
        MyBase.OnFormClosing(e)
    End Sub
End Class

Public Class GoToActions
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    ''' <summary>Asks a line number and moves the caret to that line's start.</summary>
    Public Sub ShowGoToDialog()
        Using f As New Form With {.Text = "Go To Line", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent,
                                  .ClientSize = New Size(240, 92), .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
            Dim num As New NumericUpDown With {.Minimum = 1, .Maximum = _owner.LineCount, .Value = _owner.Caret.LineNumber + 1, .Bounds = New Rectangle(10, 30, 220, 21)}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(74, 60, 75, 24)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(155, 60, 75, 24)}
            f.Controls.AddRange(New Control() {New Label With {.Text = "Line number (1 - " & _owner.LineCount & "):", .AutoSize = True, .Location = New Point(10, 10)}, num, ok, cancel})
            f.AcceptButton = ok
            f.CancelButton = cancel
            AddHandler f.Shown, Sub() num.Select(0, num.Text.Length)
            If f.ShowDialog(_owner.FindForm()) <> DialogResult.OK Then Return
            _owner.SelectRange(_owner.LineStarts(CInt(num.Value) - 1), 0)
            _owner.Box.Focus()
            ' Mono activates the main window again once the dialog has gone, which gives the focus to the first control
            ' of the editor's window: the box takes it back once.
            Dim refocus As EventHandler = Nothing
            refocus = Sub()
                          RemoveHandler _owner.Box.LostFocus, refocus
                          _owner.BeginInvoke(New MethodInvoker(Sub() If _owner.FindForm()?.ContainsFocus Then _owner.Box.Focus()))
                      End Sub
            AddHandler _owner.Box.LostFocus, refocus
        End Using
    End Sub
End Class

''' <summary>Prints the text in the default style's font (unzoomed), page by page, wrapping long lines.</summary>
Public Class PrintingActions
    Private ReadOnly _owner As Scintilla

    Friend Sub New(owner As Scintilla)
        _owner = owner
    End Sub

    ''' <summary>Prints on the default printer.</summary>
    Public Sub Print()
        Using doc As System.Drawing.Printing.PrintDocument = CreateDocument()
            doc.Print()
        End Using
    End Sub

    Public Sub PrintPreview()
        Using doc As System.Drawing.Printing.PrintDocument = CreateDocument(), dlg As New PrintPreviewDialog With {.Document = doc}
            dlg.ShowDialog(_owner.FindForm())
        End Using
    End Sub

    Private Function CreateDocument() As System.Drawing.Printing.PrintDocument
        Dim doc As New System.Drawing.Printing.PrintDocument With {.DocumentName = If(_owner.FindForm()?.Text, _owner.Name)}
        Dim line As Integer = 0, rest As String = Nothing
        AddHandler doc.BeginPrint, Sub() line = 0
        AddHandler doc.PrintPage,
            Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                Using font As Font = _owner.Styles("DEFAULT").Font
                    Dim y As Single = e.MarginBounds.Top, h As Single = font.GetHeight(e.Graphics)
                    ' Mono's printer takes the page's hundredths of an inch for points; previews are right.
                    If Not CType(sender, System.Drawing.Printing.PrintDocument).PrintController.IsPreview Then e.Graphics.ScaleTransform(0.72F, 0.72F)
                    ' Each printed row takes what fits of the line's rest (Mono prints nothing drawn into a layout rectangle).
                    While line < _owner.LineCount AndAlso y + h <= e.MarginBounds.Bottom
                        If rest Is Nothing Then rest = _owner.Lines(line).Text.Replace(vbTab, "    ")
                        Dim n As Integer = rest.Length
                        While n > 1 AndAlso e.Graphics.MeasureString(rest.Substring(0, n), font).Width > e.MarginBounds.Width : n -= 1 : End While
                        ' Every row is drawn in black in the default style's font, so the text's
                        ' colours and token styles are left out of the printout; ScintillaNet's
                        ' own printing renders the text with its styles.
                        e.Graphics.DrawString(rest.Substring(0, n), font, Brushes.Black, e.MarginBounds.Left, y)
                        y += h
                        rest = rest.Substring(n)
                        If rest = "" Then rest = Nothing : line += 1
                    End While
                End Using
                e.HasMorePages = line < _owner.LineCount
            End Sub
        Return doc
    End Function
End Class
