' Hosts one customUI part of an opened Office document in a tabbed editor: a Scintilla control for
' the XML, a ListView of the part's images, and a second Scintilla control for callback code. On
' Load the options files are read and applied in a fixed order, and InitializeAutoComplete builds
' the completion list from those options, the host tab's file name and the current image rows.
' Image additions, deletions and renames go through the Document, Images and Part objects. Each of
' them then marks the package dirty, reruns InitializeSettings and InitializeAutoComplete, and
' reloads the parent's explorer. Editing commands and XML validation are forwarded to the hosting
' frmDocumentParent, which is cached in _ParentForm.
Imports System.ComponentModel
Imports System.IO
Imports OfficeUIEditor.PackageManager
Public Class frmEditor
#Region "  Properties  "
    'Property to import the current options
    Private _General As New Options.File.General
    ''' <summary>
    ''' Exposes the General options instance created with the form; no code in this class calls Read
    ''' on it, so it holds whatever its constructor set.
    ''' </summary>
    ReadOnly Property GeneralOptions() As Options.File.General
        Get
            Return _General
        End Get
    End Property

    'Property to import the current options
    Private _Editor As New Options.File.Editor
    ''' <summary>
    ''' Returns the same Editor options object that InitializeSettings refreshes with Read, so
    ''' callers see the values last applied to Scintilla1.
    ''' </summary>
    ReadOnly Property EditorOptions() As Options.File.Editor
        Get
            Return _Editor
        End Get
    End Property

    'Property to import the current options
    Private _AutoComplete As New Options.File.Autocomplete

    ''' <summary>
    ''' The Styler options file
    ''' </summary>
    ''' <remarks></remarks>
    Private _Styler As New Options.File.Styler
    ''' <summary>
    ''' The Toolbox options File
    ''' </summary>
    ''' <remarks></remarks>
    Private _Toolbox As New Options.File.Toolbox

    ''' <summary>
    ''' Announces if the Autocomplete list has been reset since last loading
    ''' </summary>
    ''' <remarks></remarks>
    Private _AutoCompleteIsReset As Boolean

    ''' <summary>
    ''' The Parent Form hosting this editor
    ''' </summary>
    ''' <remarks></remarks>
    Private _ParentForm As frmDocumentParent

#End Region

    ''' <summary>
    ''' The document this editor was opened for; renames go directly through its Images collection
    ''' rather than through m_Images.
    ''' </summary>
    Dim m_Doc As Document
    ''' <summary>
    ''' The customUI part resolved in the constructor; image removal and image export both go
    ''' through it.
    ''' </summary>
    Dim m_Part As Part
    ''' <summary>
    ''' Image helper bound to the same document and part type; adding files updates both its
    ''' FromDocument and FromPart sides.
    ''' </summary>
    Dim m_Images As Images
    '
    Public Sub New(ByVal Document As Document, ByVal partType As Part.CustomUIParts)
        InitializeComponent()
        ' InitializeComponent has already run, so the label exists before it is renamed. The part
        ' and the Images helper are both resolved from the same partType, so they address the same
        ' customUI part.
        m_Doc = Document
        m_Part = Document.GetPart(partType)
        m_Images = New Images(m_Doc, partType)
        'Rename tab content
        If partType = Part.CustomUIParts.RibbonX14 Then
            ' Only RibbonX14 parts get this caption; any other part type keeps the designer text.
            Me.lblCustomUI.Text = "2010 CustomUI"
        End If


    End Sub

#Region "  Load and ReadSettings"

    ''' <summary>
    ''' Loads the control with various settings from the Options File
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmEditor_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The order matters: InitializeSettings reads the Editor options whose include flags
        ' InitializeAutoComplete then consults. InitializeAutoComplete also assigns _ParentForm,
        ' which the context-menu handlers at the end of the class use without checking.
        InitializeSettings()
        InitializeAutoComplete()
        InitializeStyles()
        _InitializeImages()
        _InitializeCallBacks()
        _InitializeMarkers()
    End Sub

    ''' <summary>
    ''' Initialize settings according to the actual Settings.
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitializeSettings()

        'Import the latest Settings
        _Editor.Read()

        'Initialize the Caret settings
        Scintilla1.Caret.BlinkRate = _Editor.CaretBlinkRate
        ' This method runs again after every image change and on each ListView invalidation. Each
        ' call re-reads the options file and reapplies caret, margin, indentation,
        ' completion-image and trigger settings from scratch.
        Scintilla1.Caret.Style = _Editor.CaretStyle
        Scintilla1.Caret.Width = _Editor.CaretWidth
        Scintilla1.Caret.HighlightCurrentLine = _Editor.CaretHighlightLine

        'Initialize the Margin Settings
        Scintilla1.Margins(0).Width = _Editor.MarginLineNumbers
        ' Margin 1 becomes a clickable marker margin, which is what lets Scintilla1_MarginClick
        ' toggle bookmarks; margins 0 and 2 take their line-number and folding widths from the
        ' options.
        Scintilla1.Margins(1).Width = _Editor.MarginBookmarks
        Scintilla1.Margins(1).IsMarkerMargin = True
        Scintilla1.Margins(1).IsClickable = True
        Scintilla1.Margins(2).Width = _Editor.MarginFolding
        Scintilla1.Folding.MarkerScheme = _Editor.FoldingMarker

        'Initialize Indentation Settings
        Scintilla1.Indentation.ShowGuides = _Editor.IndentationShowGuideLines
        Scintilla1.Indentation.TabWidth = _Editor.IndentationTabWidth
        ' IIf returns Object, which is converted on assignment; an enabled option selects the
        ' C++-style smart indent, and a disabled one selects none.
        Scintilla1.Indentation.SmartIndentType = IIf(_Editor.IndentationEnableSmartIndent,
                                                     ScintillaNet.SmartIndent.CPP,
                                                     ScintillaNet.SmartIndent.None
                                                     )

        'Generate image-list for autocompletion
        Dim imgAutoCompleteIcons As New ImageList
        ' A new ImageList is built on every call; Color.Black is treated as transparent both here
        ' and in RegisterImages.
        imgAutoCompleteIcons.ColorDepth = ColorDepth.Depth32Bit
        imgAutoCompleteIcons.TransparentColor = Color.Black
        ' The registration order fixes the image indexes: element 0, attribute 1, imageMso 2,
        ' namingconvention 3, tabs 4, contextualtabs 5, groups 6. A completion word ending in "?n"
        ' is shown with image n, which is why custom image IDs are suffixed "?2" in
        ' InitializeAutoComplete.
        imgAutoCompleteIcons.Images.Add("element", My.Resources.XSDElement)
        imgAutoCompleteIcons.Images.Add("attribute", My.Resources.XSDGlobalAttribute)
        imgAutoCompleteIcons.Images.Add("imageMso", My.Resources.picture)
        imgAutoCompleteIcons.Images.Add("namingconvention", My.Resources.NCname)
        imgAutoCompleteIcons.Images.Add("tabs", My.Resources.tabbar)
        imgAutoCompleteIcons.Images.Add("contextualtabs", My.Resources.tab)
        imgAutoCompleteIcons.Images.Add("groups", My.Resources.hbox)
        Scintilla1.AutoComplete.RegisterImages(imgAutoCompleteIcons, Color.Black)

        'Suppress Usage of Native Pop-up Box by the Scintilla Control (AutoComplete, and others,...)
        'This is done to have Custom sized Popups in the AutoCompletion procedure.
        'The disadvantage is that Tooltips and Calltips are not created anymore but this is a minor issue ;-)
        Scintilla1.NativeInterface.UsePopUp(False)

        'Initialize the TriggerChars of the Scintilla AutoComplete
        Dim objTrigger As New List(Of String)
        ' The trigger set holds the underscore, the less-than sign, all 26 uppercase letters and
        ' only part of the lowercase letters. Typing a character that is not in this list does not
        ' open the completion list by itself.
        objTrigger.Add("_") '95=Under-line
        objTrigger.Add("<") '60=Less-then sign
        objTrigger.Add("A") '65-90=65(A)->90(Z)
        objTrigger.Add("b")
        objTrigger.Add("B")
        objTrigger.Add("c")
        objTrigger.Add("C")
        objTrigger.Add("d")
        objTrigger.Add("D")
        objTrigger.Add("e")
        objTrigger.Add("E")
        objTrigger.Add("f")
        objTrigger.Add("F")
        objTrigger.Add("g")
        objTrigger.Add("G")
        objTrigger.Add("H")
        objTrigger.Add("i")
        objTrigger.Add("I")
        objTrigger.Add("J")
        objTrigger.Add("k")
        objTrigger.Add("K")
        objTrigger.Add("l")
        objTrigger.Add("L")
        objTrigger.Add("m")
        objTrigger.Add("M")
        objTrigger.Add("N")
        objTrigger.Add("o")
        objTrigger.Add("O")
        objTrigger.Add("P")
        objTrigger.Add("q")
        objTrigger.Add("Q")
        objTrigger.Add("r")
        objTrigger.Add("R")
        objTrigger.Add("s")
        objTrigger.Add("S")
        objTrigger.Add("t")
        objTrigger.Add("T")
        objTrigger.Add("U")
        objTrigger.Add("v")
        objTrigger.Add("V")
        objTrigger.Add("W")
        objTrigger.Add("x")
        objTrigger.Add("X")
        objTrigger.Add("Y")
        objTrigger.Add("Z") '90(Z)
        ' The whole list is assigned at once, replacing the set installed by any earlier call.
        Scintilla1.AutoComplete.TriggerChars = objTrigger

    End Sub

    ''' <summary>
    ''' Initialize the Styles in the Scintilla control according to the Settings.
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitializeStyles()

        ' Assigns only when nothing is cached yet, unlike InitializeAutoComplete, which re-casts
        ' ParentForm on every call.
        If _ParentForm Is Nothing Then _ParentForm = CType(ParentForm, frmDocumentParent)

        'Import the latest Settings File
        _Styler.Read()

        'Initialize the Custom Styles for XML syntaxing
        With Scintilla1.Styles("HTML.DOUBLESTRING")
            ' Six lexer styles map onto four option entries. Double- and single-quoted values both
            ' use Strings, tags and unknown tags share Tags, and attributes and unknown attributes
            ' share Attributes. GetStyle is looked up again for every property.
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).BackColor
            ' CSng is needed because Font takes a Single size.
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontUnderline
        End With
        With Scintilla1.Styles("HTML.SINGLESTRING")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Strings).FontUnderline
        End With
        ' Comments are the only lexer style taken from the Comments entry.
        With Scintilla1.Styles("HTML.COMMENT")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Comments).FontUnderline
        End With
        With Scintilla1.Styles("HTML.TAG")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontUnderline
        End With
        With Scintilla1.Styles("HTML.TAGUNKNOWN")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Tags).FontUnderline
        End With
        With Scintilla1.Styles("HTML.ATTRIBUTE")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontUnderline
        End With
        With Scintilla1.Styles("HTML.ATTRIBUTEUNKNOWN")
            .ForeColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).ForeColor
            .BackColor = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).BackColor
            .Font = New Font(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontFamily, CSng(_Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontSize))
            .Bold = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontBold
            .Italic = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontItalic
            .Underline = _Styler.GetStyle(Options.File.Styler.SyntaxElements.Attributes).FontUnderline
        End With

        'Initiate a retyping of the XML to colorize the code according to new settings
        Scintilla1.Lexing.Colorize()

    End Sub

    ''' <summary>
    ''' Initialize the AutoComplete List
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitializeAutoComplete()

        ' Re-reads ParentForm on every call, so the editor must be hosted in a frmDocumentParent
        ' whenever this runs; the tab text and active part used below come from it.
        _ParentForm = CType(Me.ParentForm, frmDocumentParent)

        'Import the latest Settings File
        _AutoComplete.Read()

        'Compile Autocomplete List
        Dim strList As String = _AutoComplete.Elements & " " & _AutoComplete.Attributes
        ' Words are joined with single spaces. For example, Elements "customUI ribbon" and
        ' Attributes "id label", with the imageMso flag on and ImageMso "Copy Paste", give
        ' "customUI ribbon id label Copy Paste". A flag that is off appends nothing.
        strList &= IIf(_Editor.AutoCompleteIncludeImageMso, " " & _AutoComplete.ImageMso, "")
        strList &= IIf(_Editor.AutoCompleteIncludeNamingConventions, " " & _AutoComplete.NamingConvention, "")

        'Add the proper Context Sensitive Tabs, ContextTabs and Groups
        If _ParentForm.TabText.Contains("xls") Then
            Dim strIdMso As String = _GetDocumentIdMso("xls")
            ' The separating space is added only when the helper returned words, so disabled idMso
            ' options leave no double spaces.
            strList &= IIf(strIdMso.Length > 0, " " & strIdMso, "")
        End If
        If _ParentForm.TabText.Contains("doc") Then
            Dim strIdMso As String = _GetDocumentIdMso("doc")
            strList &= IIf(strIdMso.Length > 0, " " & strIdMso, "")
        End If
        If _ParentForm.TabText.Contains("ppt") Then
            Dim strIdMso As String = _GetDocumentIdMso("ppt")
            strList &= IIf(strIdMso.Length > 0, " " & strIdMso, "")
        End If


        'Add CustomUIImages to the AutoComplete List
        If _Editor.AutoCompleteIncludeCustomUIImages Then
            ' Starting from Nothing lets the comparison with vbNullString below recognise an empty
            ' ListView, so no lone space is appended.
            Dim strCustomUIImages As String = Nothing
            For Each item As ListViewItem In ListView1.Items
                ' Each image ID gets "?2" so the completion list shows it with the imageMso
                ' picture icon. For example, rows "logo" and "btn1" build "logo?2 btn1?2 ", which
                ' the trim below turns into "logo?2 btn1?2".
                strCustomUIImages &= item.Text & "?2 "
            Next
            'Add the list of CustomUIImages to the list and remove trailing space (only impacts View)
            If strCustomUIImages <> vbNullString Then
                strList &= " " & strCustomUIImages.TrimEnd
            End If
        End If
        ' The 2010 elements and attributes depend on the host's active part, not on m_Part.
        If _ParentForm.ActivePart = modGlobal.XMLParts.RibbonX14 Then
            strList &= " " & _AutoComplete.Elements2010 & " " & _AutoComplete.Attributes2010
        End If
        ' The entire list is replaced, so removed or renamed images drop out of completion once
        ' this runs again.
        Scintilla1.AutoComplete.ListString = strList

        ' Set to True at the end of every rebuild.
        _AutoCompleteIsReset = True
    End Sub
    ''' <summary>
    ''' Returns the proper elements list according to the ParentForm Document
    ''' </summary>
    ''' <param name="DocumentType">xls,doc,ppt</param>
    ''' <returns>String containing a list of all elements for this Document Type</returns>
    ''' <remarks></remarks>
    Private Function _GetDocumentIdMso(ByVal DocumentType As String) As String
        ' Returns "" for any DocumentType other than the three cases, or when all three include
        ' flags are off.
        Dim strList As String = ""
        Select Case DocumentType
            Case "xls"
                ' The first flag assigns rather than appends, which gives the same result because
                ' strList starts empty.
                If _Editor.AutoCompleteIncludeTabIdMso Then strList = _AutoComplete.ExcelTabs & " "
                If _Editor.AutoCompleteIncludeContextualTabIdMso Then strList &= _AutoComplete.ExcelContextualTabs & " "
                If _Editor.AutoCompleteIncludeGroupIdMso Then strList &= _AutoComplete.ExcelGroups & " "
            Case "doc"
                If _Editor.AutoCompleteIncludeTabIdMso Then strList = _AutoComplete.WordTabs & " "
                If _Editor.AutoCompleteIncludeContextualTabIdMso Then strList &= _AutoComplete.WordContextualTabs & " "
                If _Editor.AutoCompleteIncludeGroupIdMso Then strList &= _AutoComplete.WordGroups & " "
            Case "ppt"
                If _Editor.AutoCompleteIncludeTabIdMso Then strList = _AutoComplete.PowerPointTabs & " "
                If _Editor.AutoCompleteIncludeContextualTabIdMso Then strList &= _AutoComplete.PowerPointContextualTabs & " "
                If _Editor.AutoCompleteIncludeGroupIdMso Then strList &= _AutoComplete.PowerPointGroups & " "
        End Select
        ' Only the trailing separator is dropped. For "xls" with the tab flag off and the other
        ' two on, "<contextual tabs> <groups> " becomes "<contextual tabs> <groups>".
        If strList.Length > 0 Then strList = strList.TrimEnd
        Return strList
    End Function

    ''' <summary>
    ''' Initialize the Column Headers of the ListView control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _InitializeImages()
        'Setup ListView Fields
        ListView1.Columns(0).Text = My.Resources.frmDocumentImages_Header_Name
        ' The ListView must already have three designer columns; their headers for name, size and
        ' extension come from resources.
        ListView1.Columns(1).Text = My.Resources.frmDocumentImages_Header_Size
        ListView1.Columns(2).Text = My.Resources.frmDocumentImages_Header_Extension
    End Sub

    ''' <summary>
    ''' Initialize the margins of the CallBacks Scintilla control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _InitializeCallBacks()
        ' Scintilla2 gets a fixed 30-pixel line-number margin and a 20-pixel margin 2; unlike
        ' Scintilla1, its margins are not taken from the options.
        Scintilla2.Margins(0).Width = 30
        Scintilla2.Margins(2).Width = 20
    End Sub

    ''' <summary>
    ''' Initialize the row markers usage in the Scintilla control according to the Settings.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _InitializeMarkers()
        'Define the Images (to get customized colors)
        Dim mkr As ScintillaNet.Marker = Nothing
        '
        'Define the Bookmark Margin
        'Define the Bookmark 
        mkr = Scintilla1.Markers(1)
        ' Marker number 1 is the bookmark that Scintilla1_MarginClick adds and removes;
        ' Color.Black is the bitmap's transparent colour.
        mkr.SetImage(My.Resources.breakpoint_rounded_blue_inverted, Color.Black)
        '
        'Define the Error indicator
        mkr = Scintilla1.Markers(2)
        ' Marker 2 gets the error image here; no code in this class places it on a line.
        mkr.SetImage(My.Resources.marker_red_round, Color.Black)
    End Sub

    ''' <summary>
    ''' Only marker margins react, and InitializeSettings makes margin 1 one. A click there toggles
    ''' bookmark marker 1 on the clicked line.
    ''' </summary>
    Private Sub Scintilla1_MarginClick(ByVal sender As Object, ByVal e As ScintillaNet.MarginClickEventArgs) Handles Scintilla1.MarginClick
        If e.Margin.IsMarkerMargin = True Then
            ' Only the bookmark's own bit counts, so a line with the error marker 2 takes one too.
            If (e.Line.GetMarkerMask And Scintilla1.Markers(1).Mask) > 0 Then
                e.Line.DeleteMarker(1)
            Else : e.Line.AddMarker(1)
            End If
        End If
    End Sub
#End Region

#Region "  Styling & AutoCompletion  "

    Private Sub Scintilla1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Scintilla1.TextChanged
        'Exclude textchanges while initializing
        If Me.ParentForm Is Nothing Then Return

        ' Uses the parameterless overload, which flags the package only when Scintilla reports a
        ' modification or the package is already dirty.
        Me._IsModified()
    End Sub

    ''' <summary>
    ''' Marks the package dirty and appends "*" to the tab text whatever the editor state is; the
    ''' Boolean only selects this overload. A package file "C:\x\Book1.xlsm" gives the tab text
    ''' "Book1.xlsm*".
    ''' </summary>
    Private Sub _IsModified(ByVal ForceModify As Boolean)
        _ParentForm.TabText = Path.GetFileName(_ParentForm.Package.FileName) & "*"
        _ParentForm.Package.IsDirty = True
    End Sub


    Private Sub _IsModified()
        ' The cast is done here because text changes can arrive before Load has assigned
        ' _ParentForm.
        If _ParentForm Is Nothing Then _ParentForm = CType(ParentForm, frmDocumentParent)
        ' Once IsDirty is True, every later call rewrites the "*" tab text and keeps the flag set,
        ' even if Scintilla1.Modified was cleared in the meantime.
        If Me.Scintilla1.Modified Or _ParentForm.Package.IsDirty Then
            _ParentForm.TabText = Path.GetFileName(_ParentForm.Package.FileName) & "*"
            _ParentForm.Package.IsDirty = True
        End If
    End Sub

    Private Sub tsiValidateCustomUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiValidateCustomUI.Click
        ' The lazy cast lets this toolbar command work even when _ParentForm has not been assigned
        ' yet.
        If _ParentForm Is Nothing Then _ParentForm = CType(ParentForm, frmDocumentParent)
        _ParentForm.ValidateXML(True)
    End Sub

    Private Sub tsiGenerateCallBacks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiGenerateCallBacks.Click
        ' Callback generation is done by the host form; this handler only makes sure the host
        ' reference is available.
        If _ParentForm Is Nothing Then _ParentForm = CType(ParentForm, frmDocumentParent)
        _ParentForm.GenerateCallBacks()
    End Sub

#End Region

#Region "  Tab 1 : Editor  "

    Private Sub tsiExportCustomUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiExportCustomUI.Click
        ' Writes the editor text unchanged. StreamWriter(path) writes UTF-8 and overwrites an
        ' existing file of the same name.
        Using dlg As SaveFileDialog = New SaveFileDialog
            With dlg
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .Filter = "CustomUI Data (*.customui)|*.customui"
                If .ShowDialog(frmMain) = Windows.Forms.DialogResult.OK Then
                    Using sw As New StreamWriter(.FileName)
                        sw.Write(Scintilla1.Text)
                        sw.Close()
                    End Using
                End If
            End With
        End Using
    End Sub

    Private Sub tsiImportCustomUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiImportCustomUI.Click
        ' The first filter, .customui, is preselected, but XML and any other file type can be
        ' chosen.
        Using dlg As OpenFileDialog = New OpenFileDialog
            With dlg
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .Filter = "CustomUI Data (*.customui)|*.customui|XML Data (*.xml)|*.xml|All File Types (*.*)|*.*"
                .FilterIndex = 1
                If .ShowDialog(frmMain) = Windows.Forms.DialogResult.OK AndAlso (.CheckPathExists And .CheckFileExists) Then
                    Using sr As New StreamReader(.FileName)
                        ' The whole editor text is replaced by the file content; nothing here
                        ' checks that it is XML.
                        Scintilla1.Text = sr.ReadToEnd()
                        sr.Close()
                    End Using
                    ' The parameterless overload flags the package as dirty when the editor
                    ' reports a modification.
                    _IsModified()
                End If
            End With
        End Using
    End Sub
#End Region

#Region " Tab 2 : Images "

    ''' <summary>
    ''' The split button's main part cycles the view Tile → LargeIcon → List → Details → Tile,
    ''' starting from the first checked item. When no item is checked, nothing changes.
    ''' </summary>
    Private Sub tsiViewImageAs_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewImageAs.ButtonClick
        If tsiViewTiles.Checked = True Then _SetListViewDisplay(View.LargeIcon) : Exit Sub
        If tsiViewIcons.Checked = True Then _SetListViewDisplay(View.List) : Exit Sub
        If tsiViewList.Checked = True Then _SetListViewDisplay(View.Details) : Exit Sub
        If tsiViewDetails.Checked = True Then _SetListViewDisplay(View.Tile) : Exit Sub
    End Sub

    Private Sub tsiViewTiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewTiles.Click, cmiViewTile.Click
        ' Each view handler is shared by a toolbar item and a context-menu item and only forwards
        ' the chosen mode.
        Call _SetListViewDisplay(View.Tile)
    End Sub
    '
    Private Sub tsiViewIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewIcons.Click, cmiViewIcons.Click
        Call _SetListViewDisplay(View.LargeIcon)
    End Sub
    '
    Private Sub tsiViewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewList.Click, cmiViewList.Click
        Call _SetListViewDisplay(View.List)
    End Sub
    '
    Private Sub tsiViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiViewDetails.Click, cmiViewDetails.Click
        Call _SetListViewDisplay(View.Details)
    End Sub

    ''' <summary>
    ''' All four checks are cleared first so that at most one stays checked. A mode with no matching
    ''' item, such as SmallIcon, leaves all four unchecked.
    ''' </summary>
    Private Sub _SetListViewDisplay(ByVal viewMode As View)
        With Me
            .tsiViewTiles.Checked = False
            .tsiViewIcons.Checked = False
            .tsiViewList.Checked = False
            .tsiViewDetails.Checked = False
        End With
        ListView1.View = viewMode
        Select Case viewMode
            Case View.Tile : Me.tsiViewTiles.Checked = True
            Case View.LargeIcon : Me.tsiViewIcons.Checked = True
            Case View.List : Me.tsiViewList.Checked = True
            Case View.Details : Me.tsiViewDetails.Checked = True
        End Select
    End Sub

    Private Sub tsiAddImageFromDocument_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiAddImageFromDocument.Click, cmiAddImagesFromDocument.Click
        ' The dialog receives the host form so it can list that document's embedded images.
        Using dlg As New frmEmbeddedImages(_ParentForm)
            If dlg.ShowDialog(frmMain) = Windows.Forms.DialogResult.OK Then
                For Each i As Images.ImageContainer In dlg.SelectedImages
                    ' Only the file name of each chosen embedded image is added to the part. The
                    ' loop stops at the first failed add, which keeps earlier additions and skips
                    ' the refresh below.
                    If Not m_Images.FromPart.AddImage(Path.GetFileName(i.FullPath)) Then Exit Sub
                Next
                ' Refresh sequence for image changes: mark the package dirty, reapply the
                ' settings, rebuild completion from the current image IDs, reload the parent's
                ' images and reload the explorer tree.
                _IsModified(True)
                Me.InitializeSettings()
                Me.InitializeAutoComplete()
                _ParentForm.LoadImages()
                _ParentForm.Explorer.LoadExplorer()
            End If
        End Using
    End Sub

    Private Sub tsiAddImageFromFileSystem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiAddImageFromFileSystem.Click, cmiAddImagesFromFileSystem.Click
        Dim dialogs As New Images.Dialogs()
        Dim s As String
        With dialogs.OpenDialog
            If .ShowDialog(frmMain) = Windows.Forms.DialogResult.OK Then
                For Each s In .FileNames
                    ' Each file is added to the document first and then to the part. If either add
                    ' fails, the handler returns at once, so earlier files stay added but the
                    ' package is not marked dirty.
                    If Not m_Images.FromDocument.AddImage(s) Then Exit Sub
                    If Not m_Images.FromPart.AddImage(s) Then Exit Sub
                Next
                _IsModified(True)
                _ParentForm.LoadImages()
                Me.InitializeSettings()
                Me.InitializeAutoComplete()
                _ParentForm.Explorer.LoadExplorer()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Delete path for the toolbar and the context menu. It does nothing without a selection and
    ''' needs the user's confirmation, and the layout is resumed on every exit path.
    ''' </summary>
    Private Sub tsiDeleteImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDeleteImage.Click, cmiDeleteImage.Click
        'Suspend the layouts to avoid screen flickering
        ListView1.SuspendLayout()
        'Remove all selected CustomUIImages from the Document (it will stay untouched in the CustomUIEditor's memory)

        If ListView1.SelectedItems.Count = 0 Then ListView1.ResumeLayout() : Exit Sub
        If MessageBox.Show("The selected images will be removed from this customUI." & vbNewLine & vbNewLine _
                           & My.Resources.frmDocumentImages_DeleteMsg2, My.Application.Info.ProductName, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
            = Windows.Forms.DialogResult.Yes Then
            For Each itm As ListViewItem In ListView1.SelectedItems
                If itm.Selected Then
                    ' The image is removed from the part before its row, so a failed removal keeps
                    ' the row and stops the loop (the layout resumed).
                    If Not m_Part.RemoveImage(itm.Text) Then ListView1.ResumeLayout() : Exit Sub
                    itm.Remove()
                End If
            Next
            ' Runs only after every selected row was removed, so a partial failure leaves the
            ' package unmarked.
            _IsModified(True)
            Me.InitializeSettings()
            Me.InitializeAutoComplete()
            _ParentForm.Explorer.LoadExplorer()
        End If
        ListView1.ResumeLayout()
    End Sub

    Private Sub tsiExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiExportImage.Click, cmiExportImage.Click
        ' The export needs a focused item that is also selected; a selected row without focus
        ' exports nothing.
        Dim itm As ListViewItem = ListView1.FocusedItem
        If itm Is Nothing Then Exit Sub
        If Not itm.Selected Then Exit Sub
        '
        Dim dlgs As New Images.Dialogs
        dlgs.DefaultText = itm.Text
        ' The row's Tag must hold an Images.ImageContainer; its extension preselects the save
        ' filter and the row text becomes the default file name.
        dlgs.SelectedFilter = CType(itm.Tag, Images.ImageContainer).Extension
        Dim saveDialog As SaveFileDialog = dlgs.SaveDialog
        If saveDialog.ShowDialog(frmMain) = Windows.Forms.DialogResult.OK Then
            ' The export finds the image by its file name in the package, which the row text (its
            ' ID) need not match, e.g. after a rename.
            m_Part.ExportImage(Path.GetFileName(CType(itm.Tag, Images.ImageContainer).FullPath), saveDialog.FileName)
        End If
    End Sub

#End Region

#Region "  Tab 3 : CallBacks  "

    Private Sub tsiSaveCallBacksAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiSaveCallBacksAs.Click
        ' The callback module is saved without an initial directory, so the dialog opens wherever
        ' the system places it.
        Using dlg As SaveFileDialog = New SaveFileDialog
            With dlg
                .AddExtension = True
                .AutoUpgradeEnabled = True
                .Filter = "Microsoft VBA Module (*.bas)|*.bas"
                If dlg.ShowDialog(frmMain) = Windows.Forms.DialogResult.OK Then
                    Using sw As New StreamWriter(.FileName)
                        'Place the module name on top of the module
                        With sw
                            ' The first line names the module in VBA after the chosen file. For
                            ' "C:\x\Callbacks.bas" it reads Attribute VB_Name = "Callbacks",
                            ' followed by the Scintilla2 text.
                            .WriteLine("Attribute VB_Name = " & ControlChars.Quote & Path.GetFileNameWithoutExtension(dlg.FileName) & ControlChars.Quote)
                            .Write(Scintilla2.Text)
                            .Close()
                        End With
                    End Using
                End If
            End With
        End Using
    End Sub

    Private Sub cmiEditImageID_Click(sender As System.Object, e As System.EventArgs) Handles cmiEditImageID.Click
        If ListView1.SelectedItems.Count > 0 Then
            ' Edits the focused item, which need not be one of the selected items.
            ListView1.FocusedItem.BeginEdit()
        End If
    End Sub

    Private Sub ListView1_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.LabelEditEventArgs) Handles ListView1.AfterLabelEdit
        ' A cancelled edit or a Nothing label (no change typed) ends the handler, as does a label
        ' that is empty after trimming.
        If e.CancelEdit Then Exit Sub
        If e.Label Is Nothing Then Exit Sub
        ' Mono's ListView hands the label over with the line end that Enter leaves.
        Dim label As String = e.Label.TrimEnd(ControlChars.Cr, ControlChars.Lf)
        If label.Length = 0 Then Exit Sub
        '
        Dim f As frmDocumentParent = CType(Me.ParentForm, frmDocumentParent)
        ' Without a package, or with a read-only one, the handler returns without cancelling, so
        ' the ListView applies the edit in its own way.
        If Not f.Package Is Nothing Then
            If Not f.Package.IsReadOnly Then
                ' During AfterLabelEdit the item still holds its old text. The handler gives it the
                ' typed text and cancels the edit, so that the label as handed over is not applied.
                Dim lvt As ListViewItem = TryCast(sender, ListView).Items(e.Item)
                If lvt.Text = label Then e.CancelEdit = True : Exit Sub
                '
                Try
                    ' The rename goes through the document's image collection using the old and
                    ' new IDs. On success, the row text is set by hand and the usual refresh
                    ' follows.
                    If m_Doc.Images.FromDocument.RenameImage(lvt.Text, label) Then
                        e.CancelEdit = True
                        lvt.Text = label
                        _IsModified(True)
                        Me.InitializeSettings()
                        Me.InitializeAutoComplete()
                        _ParentForm.Explorer.LoadExplorer()
                    End If
                Catch ex As Exception
                    ' Any exception from the rename is shown and the edit is cancelled, so the row
                    ' keeps its old ID.
                    MessageBox.Show(ex.Message)
                    e.CancelEdit = True
                End Try
            End If
        End If
    End Sub

    Private Sub ListView1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles ListView1.Invalidated
        ' Every invalidation of the ListView reruns both initialisers, which keeps completion in
        ' step with the current rows but re-reads both options files each time.
        Call Me.InitializeSettings()
        Call Me.InitializeAutoComplete()
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If ListView1.SelectedItems.Count > 0 Then
            ' Acts only when the focused item is also selected.
            If ListView1.FocusedItem.Selected Then
                Select Case e.KeyCode
                    Case Keys.Delete
                        'Remove all selected CustomUIImages from the Document (it will stay untouched in the CustomUIEditor's memory)
                        If MessageBox.Show("The selected images will be removed from this customUI." & vbNewLine & vbNewLine _
                                           & My.Resources.frmDocumentImages_DeleteMsg2, My.Application.Info.ProductName, _
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Mirrors tsiDeleteImage_Click without suspending the layout. A failed
                            ' removal stops the loop and skips the refresh, and rows already
                            ' removed stay removed.
                            For Each itm As ListViewItem In ListView1.SelectedItems
                                If itm.Selected Then
                                    If Not m_Part.RemoveImage(itm.Text) Then Exit Sub
                                    itm.Remove()
                                End If
                            Next
                            _IsModified(True)
                            Me.InitializeSettings()
                            Me.InitializeAutoComplete()
                            _ParentForm.Explorer.LoadExplorer()
                        End If
                    Case Keys.F2
                        ' F2 starts the label edit that ListView1_AfterLabelEdit completes.
                        ListView1.FocusedItem.BeginEdit()
                End Select
            End If
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        ' The image commands are enabled only when rows are selected; the other menu items keep
        ' their state.
        If ListView1.SelectedItems.Count = 0 Then
            cmiExportImage.Enabled = False
            cmiDeleteImage.Enabled = False
            cmiEditImageID.Enabled = False
        Else
            cmiExportImage.Enabled = True
            cmiDeleteImage.Enabled = True
            cmiEditImageID.Enabled = True
        End If
    End Sub
#End Region

#Region "  Clear Modified when Shown  "
    'Need to call the Modified once Form is Shown
    'This fixes the Enabled Save menu item when opening a Document when there had been no modifications
    Private Sub frmEditor_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' Clears the flag so that text loaded before showing does not count as an edit. Later
        ' typing sets it again, and TextChanged then marks the package dirty.
        Scintilla1.Modified = False
    End Sub
#End Region

#Region "  Drag And Drop Support for CustomUI Editor  "
    ''' <summary>
    ''' Handles drops on the tab control and on the ListView. Each dropped path is checked as an
    ''' image first, then as a document; only file lists are processed.
    ''' </summary>
    Private Sub TabControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TabControl1.DragDrop, ListView1.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim arrFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each f As String In arrFiles
                If _IsValidImage(f) Then
                    ' An image is added to the document and then to the part, and the full refresh
                    ' runs once per image. A failed add ends the handler and skips the remaining
                    ' files.
                    If Not m_Images.FromDocument.AddImage(f) Then Exit Sub
                    If Not m_Images.FromPart.AddImage(f) Then Exit Sub
                    _IsModified(True)
                    _ParentForm.LoadImages()
                    Me.InitializeSettings()
                    Me.InitializeAutoComplete()
                    _ParentForm.Explorer.LoadExplorer()
                Else
                    If _IsValidDocument(f) Then   'Need to use Global _IsValidDocument so it can see all other extensions and check if it is valid
                        ' A dropped document opens in a new frmDocumentParent inside the main dock
                        ' panel and is added to the recent-files list.
                        Dim d As New frmDocumentParent(f)
                        d.Show(frmMain.dckPanel)
                        frmMain.AddToRecent(f)
                    Else
                        MessageBox.Show("The file you are attempting to import or open is not compatible with " & _
                                        My.Application.Info.ProductName & ".", My.Application.Info.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub TabControl1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TabControl1.DragEnter, ListView1.DragEnter
        ' File drops and text drops both show the copy cursor; any other data keeps the effect the
        ' event arrived with.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Applies the same per-file rules as TabControl1_DragDrop to files dropped on either Scintilla
    ''' control, including the callbacks editor.
    ''' </summary>
    Private Sub Scintilla1_FileDrop(ByVal sender As Object, ByVal e As ScintillaNet.FileDropEventArgs) Handles Scintilla2.FileDrop, Scintilla1.FileDrop
        For Each f As String In e.FileNames
            If _IsValidImage(f) Then
                If Not m_Images.FromDocument.AddImage(f) Then Exit Sub
                If Not m_Images.FromPart.AddImage(f) Then Exit Sub
                _IsModified(True)
                _ParentForm.LoadImages()
                Me.InitializeSettings()
                Me.InitializeAutoComplete()
                _ParentForm.Explorer.LoadExplorer()
            Else
                If _IsValidDocument(f) Then   'Need to use Global _IsValidDocument so it can see all other extensions and check if it is valid
                    Dim d As New frmDocumentParent(f)
                    d.Show(frmMain.dckPanel)
                    frmMain.AddToRecent(f)
                Else
                    MessageBox.Show("The file you are attempting to import or open is not compatible with " & _
                                   My.Application.Info.ProductName & ".", My.Application.Info.ProductName, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Next
    End Sub
#End Region

    Private Sub cmiUndo_Click(sender As System.Object, e As System.EventArgs) Handles cmiUndo.Click
        ' These editing commands forward to the host form through _ParentForm without a null
        ' check. InitializeAutoComplete assigns it during Load, so they rely on the form having
        ' loaded.
        _ParentForm.Undo()
    End Sub

    Private Sub cmiRedo_Click(sender As System.Object, e As System.EventArgs) Handles cmiRedo.Click
        _ParentForm.Redo()
    End Sub

    Private Sub cmiCut_Click(sender As System.Object, e As System.EventArgs) Handles cmiCut.Click
        _ParentForm.Cut()
    End Sub

    Private Sub cmiCopy_Click(sender As System.Object, e As System.EventArgs) Handles cmiCopy.Click
        _ParentForm.Copy()
    End Sub

    Private Sub cmiPaste_Click(sender As System.Object, e As System.EventArgs) Handles cmiPaste.Click
        _ParentForm.Paste()
    End Sub

    Private Sub cmiSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles cmiSelectAll.Click
        _ParentForm.SelectAll()
    End Sub

    Private Sub cmiComment_Click(sender As System.Object, e As System.EventArgs) Handles cmiComment.Click
        _ParentForm.CommentOut()
    End Sub

    Private Sub cmiUncomment_Click(sender As System.Object, e As System.EventArgs) Handles cmiUncomment.Click
        _ParentForm.UnComment()
    End Sub

    Private Sub cmiValidateXML_Click(sender As System.Object, e As System.EventArgs) Handles cmiValidateXML.Click
        ' Same validation call as the toolbar's tsiValidateCustomUI_Click, but without the lazy
        ' cast of the host form.
        _ParentForm.ValidateXML(True)
    End Sub

    Private Sub cmiShowSnippets_Click(sender As System.Object, e As System.EventArgs) Handles cmiShowSnippets.Click
        ' Unlike the editing commands above, this opens Scintilla1's own snippet list instead of
        ' forwarding to the parent form.
        Scintilla1.Snippets.ShowSnippetList()
    End Sub
End Class
