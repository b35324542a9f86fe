' An options dialog that loads general, editor and syntax-style settings into three settings
' objects when the form loads, then copies their values into the controls. Apply copies the
' control values back into the general and editor objects, writes those two, and calls Refresh on
' the editor and the styler. The style controls edit one syntax element at a time, chosen in
' cboStyles. Those edits are stored and written only by Save Style, so Apply and OK never write
' style changes. Because the form holds its own copies of the settings, each Load starts again
' from what Read returns.
Imports System.Windows.Forms
Imports System.Windows

Public Class frmOptions


    ''' <summary>
    ''' Each settings object is created with the form and filled by Read in Load; every handler
    ''' below edits these same instances.
    ''' </summary>
    Private _General As New Options.File.General
    Private _Editor As New Options.File.Editor
    Private _Styler As New Options.File.Styler

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Always opens on the first tab, whichever tab was showing when the dialog last closed.
        Me.TabControl1.SelectedIndex = 0
        _General.Read()
        _Editor.Read()
        _Styler.Read()
        ' The font list is filled before _LoadForm sets cboFontFamilies.Text, so the stored family
        ' can match an existing item.
        _LoadControls()
        _LoadForm()
    End Sub

    Private Sub _LoadControls()
        ' One entry is added for each font family installed on the machine, and this runs once per
        ' Load.
        Dim _IFC As New System.Drawing.Text.InstalledFontCollection
        For Each family As System.Drawing.FontFamily In _IFC.Families
            Me.cboFontFamilies.Items.Add(family.Name)
        Next
    End Sub

    Private Sub _LoadForm()
        chkApplicationPersistence.Checked = _General.ApplicationPersistence
        chkDockingPersistence.Checked = _General.DockingPersistence
        cboRecentFilesAllowed.Text = _General.RecentFilesAllowed
        tbBlinkRate.Value = _Editor.CaretBlinkRate
        ' The stored caret style is turned into its enum member name so that _StoreValues can
        ' parse it back with Enum.Parse.
        cboCaretStyle.Text = System.Enum.GetName(GetType(ScintillaNet.CaretStyle), _Editor.CaretStyle)
        cboCaretWidth.Text = _Editor.CaretWidth
        chkHighlightCurrentLine.Checked = _Editor.CaretHighlightLine

        ' A folding scheme outside these four cases leaves every radio button in its designer
        ' state.
        Select Case _Editor.FoldingMarker
            Case ScintillaNet.FoldMarkerScheme.PlusMinus
                rbSimple.Checked = True
            Case ScintillaNet.FoldMarkerScheme.Arrow
                rbArrow.Checked = True
            Case ScintillaNet.FoldMarkerScheme.BoxPlusMinus
                rbBoxTree.Checked = True
            Case ScintillaNet.FoldMarkerScheme.CirclePlusMinus
                rbCircleTree.Checked = True
        End Select

        ' A margin is treated as shown whenever its stored width is above zero; _StoreValues
        ' writes back fixed widths rather than the loaded width.
        If _Editor.MarginLineNumbers > 0 Then
            chkShowLineNumbers.Checked = True
        End If

        If _Editor.MarginBookmarks > 0 Then
            chkShowBookmarks.Checked = True
        End If

        If _Editor.MarginFolding > 0 Then
            chkShowFolding.Checked = True
        End If

        chkShowGuideLines.Checked = _Editor.IndentationShowGuideLines
        cboTabWidth.Text = _Editor.IndentationTabWidth
        chkEnableSmartIndent.Checked = _Editor.IndentationEnableSmartIndent

        chkIncludeImageMsoList.Checked = _Editor.AutoCompleteIncludeImageMso
        chkIncludeNamingConventionsList.Checked = _Editor.AutoCompleteIncludeNamingConventions
        chkIncludeCustomUIImages.Checked = _Editor.AutoCompleteIncludeCustomUIImages
        chkIncludeTabIdMso.Checked = _Editor.AutoCompleteIncludeTabIdMso
        chkIncludeContextualTabIdMso.Checked = _Editor.AutoCompleteIncludeContextualTabIdMso
        chkIncludeGroupIdMso.Checked = _Editor.AutoCompleteIncludeGroupIdMso

        ' Only "manual" and "onsave" are recognised; any other stored value leaves both radio
        ' buttons unchanged.
        Select Case _Editor.ValidationType
            Case "manual"
                rbManualValidation.Checked = True
            Case "onsave"
                rbOnSaveValidation.Checked = True
        End Select

        chkShowValidationMarkers.Checked = _Editor.ShowValidationMarkers

        ' The style fields are filled with the Attributes style while index 0 is selected, so the
        ' first cboStyles entry is expected to be the Attributes element.
        Me.cboStyles.SelectedIndex = 0
        Me.pbForeColor.BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).ForeColor
        Me.pbBackGround.BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).BackColor
        Me.cboFontFamilies.Text = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontFamily
        Me.cboFontSize.Text = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontSize
        Me.chkFontBold.Checked = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontBold
        Me.chkFontItalic.Checked = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontItalic
        Me.chkFontUnderline.Checked = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontUnderline
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Passing Nothing works because neither handler uses its arguments; the values are applied
        ' first, then the form is closed.
        btnApply_Click(Nothing, Nothing)
        btnCancel_Click(Nothing, Nothing)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        _StoreValues()
        ' Only the general and editor settings are written here; style changes are written by
        ' btnSaveStyle_Click.
        _General.Write()
        _Editor.Write()
        _Editor.Refresh()
        _Styler.Refresh()
    End Sub

    Private Sub _StoreValues()
        ' IIf returns Object, so the width is converted on assignment: checked gives 40 for line
        ' numbers, and unchecked gives 0, which _LoadForm reads back as hidden.
        _Editor.MarginLineNumbers = IIf(chkShowLineNumbers.Checked, 40, 0)
        _Editor.MarginBookmarks = IIf(chkShowBookmarks.Checked, 20, 0)
        _Editor.MarginFolding = IIf(chkShowFolding.Checked, 20, 0)

        _Editor.CaretBlinkRate = tbBlinkRate.Value
        _Editor.CaretHighlightLine = chkHighlightCurrentLine.Checked
        ' Enum.Parse throws if the combo text is not a CaretStyle member name, so the list must
        ' hold exact names.
        _Editor.CaretStyle = [Enum].Parse(GetType(ScintillaNet.CaretStyle), Me.cboCaretStyle.Text)
        ' The caret width depends on the style: Invisible forces 0 and Block forces 1, so
        ' cboCaretWidth is used only for Line. Any other style keeps the width it had.
        Select Case _Editor.CaretStyle
            Case ScintillaNet.CaretStyle.Invisible
                _Editor.CaretWidth = 0
            Case ScintillaNet.CaretStyle.Line
                _Editor.CaretWidth = Me.cboCaretWidth.Text
            Case ScintillaNet.CaretStyle.Block
                _Editor.CaretWidth = 1
        End Select

        ' Select Case True takes the first checked radio button; if none is checked, FoldingMarker
        ' keeps its loaded value.
        Select Case True
            Case rbSimple.Checked
                _Editor.FoldingMarker = ScintillaNet.FoldMarkerScheme.PlusMinus
            Case rbArrow.Checked
                _Editor.FoldingMarker = ScintillaNet.FoldMarkerScheme.Arrow
            Case rbBoxTree.Checked
                _Editor.FoldingMarker = ScintillaNet.FoldMarkerScheme.BoxPlusMinus
            Case rbCircleTree.Checked
                _Editor.FoldingMarker = ScintillaNet.FoldMarkerScheme.CirclePlusMinus
        End Select

        _Editor.IndentationShowGuideLines = chkShowGuideLines.Checked
        _Editor.IndentationTabWidth = Me.cboTabWidth.Text
        _Editor.IndentationEnableSmartIndent = chkEnableSmartIndent.Checked

        _Editor.AutoCompleteIncludeImageMso = chkIncludeImageMsoList.Checked
        _Editor.AutoCompleteIncludeNamingConventions = chkIncludeNamingConventionsList.Checked
        _Editor.AutoCompleteIncludeCustomUIImages = chkIncludeCustomUIImages.Checked
        _Editor.AutoCompleteIncludeTabIdMso = chkIncludeTabIdMso.Checked
        _Editor.AutoCompleteIncludeContextualTabIdMso = chkIncludeContextualTabIdMso.Checked
        _Editor.AutoCompleteIncludeGroupIdMso = chkIncludeGroupIdMso.Checked

        ' Every state other than On Save is stored as "manual", so a stored value that _LoadForm
        ' could not match becomes "manual" on the next Apply.
        _Editor.ValidationType = IIf(rbOnSaveValidation.Checked, "onsave", "manual")
        _Editor.ShowValidationMarkers = chkShowValidationMarkers.Checked

        _General.ApplicationPersistence = chkApplicationPersistence.Checked
        _General.DockingPersistence = chkDockingPersistence.Checked
        _General.RecentFilesAllowed = cboRecentFilesAllowed.Text

    End Sub

    ''' <summary>
    ''' The seven style controls are overwritten from the newly selected element, so unsaved edits
    ''' to the previous element are lost.
    ''' </summary>
    Private Sub cboStyles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyles.SelectedIndexChanged
        Me.pbForeColor.BackColor = _Styler.GetStyle(cboStyles.SelectedIndex).ForeColor
        Me.pbBackGround.BackColor = _Styler.GetStyle(cboStyles.SelectedIndex).BackColor
        Me.cboFontFamilies.Text = _Styler.GetStyle(cboStyles.SelectedIndex).FontFamily
        Me.cboFontSize.Text = _Styler.GetStyle(cboStyles.SelectedIndex).FontSize
        Me.chkFontBold.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontBold
        Me.chkFontItalic.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontItalic
        Me.chkFontUnderline.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontUnderline
    End Sub

    Private Sub btnSaveStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveStyle.Click
        ' A new Style is built from the controls and replaces the stored style of the selected
        ' element as a whole.
        Dim _Style As New Options.File.Styler.Style
        _Style.ForeColor = Me.pbForeColor.BackColor
        _Style.BackColor = Me.pbBackGround.BackColor
        _Style.FontFamily = Me.cboFontFamilies.Text
        _Style.FontSize = Me.cboFontSize.Text
        _Style.FontBold = Me.chkFontBold.Checked
        _Style.FontItalic = Me.chkFontItalic.Checked
        _Style.FontUnderline = Me.chkFontUnderline.Checked
        ' SelectedIndex is compared with the SyntaxElements values, so the order of the cboStyles
        ' items must match that enum. An index with no match assigns nothing, but Write still
        ' runs.
        Select Case cboStyles.SelectedIndex
            Case Options.File.Styler.SyntaxElements.Attributes
                _Styler.AttributeStyle = _Style
            Case Options.File.Styler.SyntaxElements.Comments
                _Styler.CommentStyle = _Style
            Case Options.File.Styler.SyntaxElements.Strings
                _Styler.StringStyle = _Style
            Case Options.File.Styler.SyntaxElements.Tags
                _Styler.TagStyle = _Style
        End Select
        _Styler.Write()
    End Sub

    Private Sub pbForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbForeColor.Click
        pbForeColor.BackColor = _ShowColorDialog(pbForeColor.BackColor)
    End Sub

    ''' <summary>
    ''' Returns the picked colour only when the dialog ends with OK; a cancel returns currentColor,
    ''' so the picture box keeps its colour.
    ''' </summary>
    Private Function _ShowColorDialog(ByVal currentColor As Color) As Color
        Using cd As New ColorDialog
            cd.Color = currentColor
            ' These settings limit the choice to the dialog's basic solid colours, without the
            ' custom colour editor.
            cd.AllowFullOpen = False
            cd.AnyColor = False
            cd.SolidColorOnly = True
            If cd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return cd.Color
            End If
        End Using
        Return currentColor
    End Function

    Private Sub pbBackGround_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbBackGround.Click
        pbBackGround.BackColor = _ShowColorDialog(pbBackGround.BackColor)
    End Sub

    Private Sub btnResetStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetStyle.Click
        ' After SetDefaultValues and Read, only the selected element's controls are refilled;
        ' other elements show their values when selected in cboStyles.
        _Styler.SetDefaultValues() : _Styler.Read()
        Me.pbForeColor.BackColor = _Styler.GetStyle(cboStyles.SelectedIndex).ForeColor
        Me.pbBackGround.BackColor = _Styler.GetStyle(cboStyles.SelectedIndex).BackColor
        Me.cboFontFamilies.Text = _Styler.GetStyle(cboStyles.SelectedIndex).FontFamily
        Me.cboFontSize.Text = _Styler.GetStyle(cboStyles.SelectedIndex).FontSize
        Me.chkFontBold.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontBold
        Me.chkFontItalic.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontItalic
        Me.chkFontUnderline.Checked = _Styler.GetStyle(cboStyles.SelectedIndex).FontUnderline
    End Sub

End Class
