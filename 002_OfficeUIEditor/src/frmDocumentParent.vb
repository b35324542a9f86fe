Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports WeifenLuo.WinFormsUI.Docking

Public Class frmDocumentParent

    ''' <summary>
    ''' Instance of package document.
    ''' </summary>
    Friend Package As OfficeUIEditor.PackageManager.Document

    ''' <summary>
    ''' True if error exists or false otherwise.
    ''' </summary>
    Private _hasXmlError As Boolean

    ''' <summary>
    ''' Collection used for caching XML schema files.
    ''' </summary>
    Private _customUISchema As Hashtable

    ''' <summary>
    ''' Last find string used in Find Next and Find Previous.
    ''' </summary>
    Private _LastFindString As String

    ''' <summary>
    ''' Current active XML part.
    ''' </summary>
    Private _ActivePart As modGlobal.XMLParts

#Region "Window Declares"

    ''' <summary>
    ''' Editor window.
    ''' </summary>
    Private _EditorWindow As frmEditor

    ''' <summary>
    ''' Explorer window.
    ''' </summary>
    Private _ExplorerWindow As frmExplorer

    ''' <summary>
    ''' Validation window.
    ''' </summary>
    Private _ValidationWindow As frmErrors
#End Region

    ''' <summary>
    ''' Get the validation window.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ValidationWindow() As frmErrors
        Get
            ' Stays Nothing until a validation run has shown errors.
            Return _ValidationWindow
        End Get
    End Property

    ''' <summary>
    ''' Get the editor window.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EditorWindow() As frmEditor
        Get
            Return _EditorWindow
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' Gets which part is currently active.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property ActivePart() As modGlobal.XMLParts
        Get
            Return _ActivePart
        End Get
    End Property

    Public ReadOnly Property Editor() As ScintillaNet.Scintilla
        Get
            ' Requires an open part; _EditorWindow is Nothing until LoadPart runs.
            Return _EditorWindow.Scintilla1
        End Get
    End Property

    Public ReadOnly Property Explorer() As frmExplorer
        Get
            Return _ExplorerWindow
        End Get
    End Property

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Constructor used to either get instance of a specific package or
    ''' create a new document.
    ''' </summary>
    ''' <param name="strFile">Package file path or file path for new document.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strFile As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Init(strFile)

        ' Read Xml Schema files into memory.
        LoadXmlSchemas()
    End Sub

    ''' <summary>
    ''' Get instance of package, load package and set Explorer window's title.
    ''' </summary>
    ''' <param name="strFile">Package file path or file path for new document.</param>
    Private Sub Init(ByVal strFile As String)

        ' Package must be set before PackageLoaded runs, because it reads the document type, the
        ' read-only flag and the file name.
        Me.Package = New OfficeUIEditor.PackageManager.Document(strFile)

        ' Load the OutLook explorer.
        _ExplorerWindow = New frmExplorer(Me, Me.Package)

        ' Set the toolbar stage based on document, and create the title.
        Call PackageLoaded()
    End Sub

    ''' <summary>
    ''' Loads the schema files for validation process.
    ''' </summary>
    Private Sub LoadXmlSchemas()

        Dim schemaFolder As String = String.Concat(My.Application.Info.DirectoryPath, "\data\schemas\")

        ' Confirm that path does not contain a NULL or empty string.
        If Not schemaFolder Is Nothing AndAlso Not schemaFolder.Length = 0 Then
            Try
                ' Get path of XSD files.
                Dim files() As String = Directory.GetFiles(schemaFolder, "CustomUI*.xsd")
                Dim fileName As String
                ' Store schema object in memory.
                _customUISchema = New Hashtable(files.Length)

                ' Get name for each XSD file.
                For Each fileName In files
                    ' File names containing "14" map to RibbonX14; every other CustomUI*.xsd maps
                    ' to RibbonX12. A second file for the same part makes Hashtable.Add throw, and
                    ' the catch below ends the loop, so files after it are not cached.
                    Dim part As XMLParts = IIf(fileName.Contains("14"), modGlobal.XMLParts.RibbonX14, modGlobal.XMLParts.RibbonX12)

                    Using Reader As New StreamReader(fileName)
                        ' Write it to hashtable for caching.
                        ' Used for validation process.
                        _customUISchema.Add(part, XmlSchema.Read(Reader, Nothing))
                        Reader.Close()
                    End Using
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

    ''' <summary>
    ''' On activated of file, enable application button based on package's current
    ''' status.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDocument_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The save and print items on frmMain are shared by every document window, so each
        ' activation re-applies this package's state.
        Call ChangePackageButtonState(True)
    End Sub

    ''' <summary>
    ''' When form is closing, check if it is ok to trash this form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDocument_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OKToTrash returns False on Cancel or when the chosen Save fails, and the window then
        ' stays open.
        e.Cancel = Not OKToTrash()
    End Sub

    Private Sub frmDocument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load the Explorer.
        Me._ExplorerWindow.Show(dckFile)
        Me._ExplorerWindow.Activate()
    End Sub

#Region "Package Actions"

#Region "Save/SaveAs"

    ''' <summary>
    ''' Saves a package or XML data to package.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Save() As Boolean
        ' Returns False when there is no package, when on-save validation fails or when an
        ' exception occurs. For a new package it returns True once SaveAs returns, whatever the
        ' dialog result.
        Try
            If Package Is Nothing Then
                Return False
            End If

            If Not _EditorWindow Is Nothing Then
                ' On-save validation runs before anything is written, so invalid XML stops the
                ' whole save.
                If _EditorWindow.EditorOptions.ValidationType = "onsave" AndAlso Not ValidateXML(False) Then
                    Return False
                End If

                ' The editor text is copied into the package only when Scintilla reports a change.
                ' Resetting Modified keeps the next save from copying it again.
                If _EditorWindow.Scintilla1.Modified Then
                    Package.SavePart(DirectCast(_ActivePart, OfficeUIEditor.PackageManager.Part.CustomUIParts), _EditorWindow.Scintilla1.Text)
                    _EditorWindow.Scintilla1.Modified = False
                End If
            End If

            ' If package is not new, then save the package to disk, otherwise show save dialog. 
            If Not Package.isNew Then
                If Package.IsDirty Then
                    Package.Save()
                End If
                ' Enable or disable certain toolbar buttons.
                Call ChangePackageButtonState(True)

                Return True
            Else
                ' Package's parent window opens the SaveAs dialog. The package stays new when the
                ' dialog is cancelled, and nothing was saved.
                Call SaveAs()

                Return Not Package.isNew
            End If
        Catch ex As Exception
            Call ShowError(ex.Message)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Open dialog to save package as a different file name.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveAs()
        Dim saveFileDialog1 As System.Windows.Forms.SaveFileDialog = Nothing
        Dim extension As String
        Dim xlDialog As MelraLor.Office.Document.Excel.Dialogs = Nothing
        Dim wdDialog As MelraLor.Office.Document.Word.Dialogs = Nothing

        If Not _EditorWindow Is Nothing Then
            ' Unlike Save, the editor text is always copied into the package here, modified or
            ' not.
            If _EditorWindow.EditorOptions.ValidationType = "onsave" AndAlso Not ValidateXML(False) Then
                Exit Sub
            End If

            ' Save changes to an instance of the package object.
            Package.SavePart(DirectCast(_ActivePart, OfficeUIEditor.PackageManager.Part.CustomUIParts), _EditorWindow.Scintilla1.Text)
            _EditorWindow.Scintilla1.Modified = False
        End If

        ' Retrieve the file extension, in lower case as the format names are.
        extension = Path.GetExtension(Package.FileName).Replace(".", String.Empty).ToLower()

        ' Select Case True runs the first Case whose test is True. Only extensions starting with
        ' "xl", "do", "pp" or "po" select a dialog.
        Select Case True
            Case Is = extension.StartsWith("xl")
                xlDialog = New MelraLor.Office.Document.Excel.Dialogs()

                saveFileDialog1 = xlDialog.SaveDialog(CType([Enum].Parse(GetType(MelraLor.Office.Document.Excel.eXLFileFormat), extension), MelraLor.Office.Document.Excel.eXLFileFormat))
            Case Is = extension.StartsWith("do")
                wdDialog = New MelraLor.Office.Document.Word.Dialogs()

                saveFileDialog1 = wdDialog.SaveDialog(CType([Enum].Parse(GetType(MelraLor.Office.Document.Word.eWDFileFormats), extension), MelraLor.Office.Document.Word.eWDFileFormats))
            Case Is = extension.StartsWith("pp"), Is = extension.StartsWith("po")
                Dim ppDialog As New MelraLor.Office.Document.PowerPoint.Dialogs()

                saveFileDialog1 = ppDialog.SaveDialog(CType([Enum].Parse(GetType(MelraLor.Office.Document.PowerPoint.ePPFileFormats), extension), MelraLor.Office.Document.PowerPoint.ePPFileFormats))
        End Select

        ' Display save dialog.
        With saveFileDialog1
            If .ShowDialog(frmMain) = DialogResult.OK Then
                ' Save package to disk.
                ' Copy contents of current XML part.
                Package.SaveAs(.FileName)
                ' The package is disposed and then reopened from the new path, so this window
                ' edits the new file from here on.
                Package.Dispose()

                ' PackageClosed clears the editor and disables the buttons; PackageLoaded
                ' re-enables them and sets the new title, icon and tooltip.
                Call Me.PackageClosed()

                ' Load new package.
                Package = New PackageManager.Document(.FileName)

                Call Me.PackageLoaded()
                ' The explorer is rebuilt on the new package, so it no longer works on the old one.
                Call Me.Explorer.LoadExplorer()

                ' Reload active part and images.
                If _ActivePart <> modGlobal.XMLParts.None Then
                    ' Reopening re-reads the part from the reloaded package and refreshes its
                    ' image list.
                    OpenPart(_ActivePart)

                    _EditorWindow.Scintilla1.Modified = False
                End If

                Package.IsDirty = False

                ' Package initially saved.
                Package.isNew = False

                Me.TabText = Replace(Me.TabText, "*", "")
                ' Node 0 of the explorer tree mirrors the tab title.
                Me.Explorer.tvOutline.Nodes(0).Text = Me.TabText
            End If
        End With
    End Sub

#End Region

#Region "Print Preview"

    ''' <summary>
    ''' Display print preview screen.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintPreview()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' Display Print Preview dialog and provide preview of contents.
        _EditorWindow.Scintilla1.Printing.PrintPreview()
    End Sub

    ''' <summary>
    ''' Print document.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Print()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' Print the contents.
        _EditorWindow.Scintilla1.Printing.Print()
    End Sub

#End Region

#End Region

#Region "Editor Features"

#Region "Quick Find and Replace"

    ''' <summary>
    ''' Launches Find-Replace window if instance of window exist.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub QuickFind()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        _EditorWindow.Scintilla1.FindReplace.ShowFind()
    End Sub

    ''' <summary>
    ''' Launches Find-Replace window if instance of window exist.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub QuickReplace()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        _EditorWindow.Scintilla1.FindReplace.ShowReplace()
    End Sub

#End Region

    ''' <summary>
    ''' Opens a go to dialog box and allows user to go to a line number.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoLine()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' Calls the go to dialog if instance of editor window.
        _EditorWindow.Scintilla1.GoTo.ShowGoToDialog()
    End Sub

    ''' <summary>
    ''' Load an XML file and read it into memory.
    ''' </summary>
    ''' <param name="strFile">Fully qualified path to XML file.</param>
    ''' <remarks></remarks>
    Public Sub LoadTextFromXML(ByVal strFile As String)
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' StreamReader detects the encoding from a byte order mark and otherwise reads UTF-8. The
        ' file replaces the whole editor text.
        Using textReader As TextReader = New StreamReader(strFile)
            ' Read the XML file into memory.
            _EditorWindow.Scintilla1.Text = textReader.ReadToEnd()

            ' Release instance of Reader object.
            textReader.Close()
        End Using
    End Sub

#Region "Callbacks"

    Public Sub GenerateCallBacks()
        Dim sb As System.Text.StringBuilder

        If _EditorWindow.Scintilla1.Text IsNot Nothing AndAlso _EditorWindow.Scintilla1.Text.Length <> 0 Then
            ' Callbacks are built only from schema-valid XML. ValidateXML(False) lists any errors
            ' but shows no success message.
            If ValidateXML(False) Then
                Try
                    Dim doc As New XmlDocument()
                    ' Load XML text into XMLDocument object.
                    doc.LoadXml(_EditorWindow.Scintilla1.Text)

                    ' Load CallBacksBuilder class and parse the XML text.
                    sb = CallbacksBuilder.GenerateCallback(doc)

                    ' Exceptions from parsing or generation are caught and shown as errors.
                    If sb Is Nothing OrElse sb.Length = 0 Then
                        MessageBox.Show(My.Resources.idsNoCallback, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Call AddCallbacksTab(sb.ToString())
                    End If
                Catch ex As Exception
                    Call ShowError(ex.Message)
                End Try
            End If
        End If
    End Sub

#End Region

#End Region

#Region "XML Validation Routines"

    ''' <summary>
    ''' One row of the validation list. errorLine is 1-based, and customUIPart is the XMLParts name
    ''' of the active part.
    ''' </summary>
    Private Structure ValidationErrors
        Dim customUIPart As String
        Dim errorMsg As String
        Dim errorFix As String
        Dim errorLine As Integer
    End Structure

    Dim errors As List(Of ValidationErrors)

    ''' <summary>
    ''' Validate contents of the editor window.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Public Function ValidateXML(ByVal showValidMessage As Boolean) As Boolean
        ' No sense of continuing if neither editor window or it's
        ' text is empty.
        If _EditorWindow.Scintilla1.Text Is Nothing OrElse _EditorWindow.Scintilla1.Text.Length = 0 Then
            ' Empty text counts as valid. Markers, the error list and the validation window are
            ' left untouched.
            Return True
        End If

        ' Suspend events - not update until event is completed.
        _EditorWindow.Scintilla1.SuspendLayout()

        ' Use a list collection
        errors = New List(Of ValidationErrors)()

        _hasXmlError = False

        ' Remove markers from editor window.
        _EditorWindow.Scintilla1.Markers.DeleteAll(2)

        Try
            Dim xmlDoc As New XmlDocument
            ' The schema is picked by ActivePart from the cache built in LoadXmlSchemas, so a
            ' schema must have been loaded for that part.
            Dim xcs As XmlSchema = TryCast(_customUISchema.Item(Me.ActivePart), XmlSchema)

            ' Add XML schema to XmlDocument.
            xmlDoc.Schemas.Add(xcs)

            ' Load XML data.
            ' Throws exception if trying to load invalid data.
            xmlDoc.LoadXml(_EditorWindow.Scintilla1.Text)

            ' The root namespace is checked on its own before schema validation so that the
            ' expected namespace can be offered as the fix.
            If xmlDoc.DocumentElement.NamespaceURI <> xcs.TargetNamespace Then
                Dim vldErrors As ValidationErrors
                Dim Range As ScintillaNet.Range

                vldErrors = New ValidationErrors()
                vldErrors.customUIPart = [Enum].GetName(GetType(OfficeUIEditor.modGlobal.XMLParts), Me.ActivePart)

                ' The line is found by searching the editor for the namespace text; +1 turns
                ' Scintilla's 0-based line number into the 1-based number the list shows.
                Range = _EditorWindow.Scintilla1.FindReplace.Find(xmlDoc.DocumentElement.NamespaceURI)

                vldErrors.errorLine = Range.StartingLine.Number + 1
                vldErrors.errorMsg = My.Resources.idsUnknownNamespace.Replace("|1", xmlDoc.DocumentElement.NamespaceURI)
                vldErrors.errorFix = My.Resources.idsCustomUINamespace.Replace("|1", xcs.TargetNamespace)

                Call errors.Add(vldErrors)

                If Not _ValidationShowErrors() Then
                    _hasXmlError = True
                End If
            End If

            ' Validate against an XML schema.
            xmlDoc.Validate(New ValidationEventHandler(AddressOf XmlValidationEventHandler))

        Catch xmlErr As XmlException
            Dim vldErrors As ValidationErrors

            vldErrors = New ValidationErrors()
            vldErrors.customUIPart = [Enum].GetName(GetType(OfficeUIEditor.modGlobal.XMLParts), Me.ActivePart)

            ' Parser messages that quote '<' are split at the first ". ". For "'<' is an
            ' unexpected token. The expected token is '"'.", InStr returns 27. The first 27
            ' characters, ending in the period, become the message, and the rest becomes the fix.
            If xmlErr.Message.Contains("'<'") Then
                ' Get location of where XML parsing failed.
                Dim Location As Integer

                ' Error: '<' is an unexpected token. The expected token is '"'.
                ' Add to ListView.
                Location = InStr(xmlErr.Message, ". ")

                ' XmlException.LineNumber is already 1-based, the same numbering the list and the
                ' markers use.
                vldErrors.errorLine = xmlErr.LineNumber
                vldErrors.errorMsg = xmlErr.Message.Substring(0, Location)
                vldErrors.errorFix = xmlErr.Message.Substring(Location, Len(xmlErr.Message) - Location)
            Else
                Dim quotedWord As String
                Dim Range As ScintillaNet.Range

                ' Other parse errors are located by the first quoted word in the message, with its
                ' apostrophes removed, searched for in the editor text. Without such a word (e.g.
                ' "Unexpected end of file has occurred.") or a match, the parser's line is used.
                quotedWord = Me._ValidationImageRegEx(xmlErr.Message, True)

                If quotedWord IsNot Nothing Then Range = _EditorWindow.Scintilla1.FindReplace.Find(quotedWord.Replace("'", ""))

                vldErrors.errorLine = If(Range Is Nothing, xmlErr.LineNumber, Range.EndingLine.Number + 1)
                vldErrors.errorMsg = My.Resources.idsInvalidXmL
                vldErrors.errorFix = xmlErr.Message
            End If

            Call errors.Add(vldErrors)

            If Not _ValidationShowErrors() Then
                _hasXmlError = True
            End If
        End Try

        ' The image check runs even after a parse failure. Its rows join the same list, and a
        ' missing image alone makes validation fail.
        Call Me._ValidateImages()

        ' Each _ValidationShowErrors call clears the list and re-adds every collected row, so this
        ' last call shows all of them.
        If Not _ValidationShowErrors() Then
            _hasXmlError = True
        End If

        ' Resume events - update occurred.
        _EditorWindow.Scintilla1.ResumeLayout()

        'Display validation message.
        If _hasXmlError Then
            ' The count covers namespace, parse, schema and image rows together.
            MessageBox.Show(Me, String.Concat("Validation check found ", errors.Count, " errors."), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        Else
            If showValidMessage Then
                MessageBox.Show(Me, My.Resources.idsValidXml, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Display errors identified during the validation process.
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Function _ValidationShowErrors() As Boolean
        ' Dock error window at the bottom of the application.
        Dim doc As DockContent
        For Each doc In dckFile.Contents
            If doc.Name = "frmErrors" Then
                _ValidationWindow = doc
                Exit For
            End If
        Next

        If Not _ValidationWindow Is Nothing Then
            _ValidationWindow.ListView1.Items.Clear()
        End If

        ' Loop through errors encountered.
        If errors.Count > 0 Then
            If _ValidationWindow Is Nothing Then _ValidationWindow = New frmErrors()

            For Each vldErrors As ValidationErrors In errors
                Dim listItem As New ListViewItem("", 0)
                listItem.SubItems.Add(vldErrors.customUIPart)
                listItem.SubItems.Add(vldErrors.errorLine)
                listItem.SubItems.Add(vldErrors.errorMsg)
                listItem.SubItems.Add(vldErrors.errorFix)

                _ValidationWindow.ListView1.Items.Add(listItem)

                ' Add marker to line number containing incorrect XML.
                If _EditorWindow.EditorOptions.ShowValidationMarkers Then
                    ' errorLine is 1-based while Lines is indexed from 0.
                    _EditorWindow.Scintilla1.Lines(vldErrors.errorLine - 1).AddMarker(2)
                End If
            Next

            ' Display errors.
            _ValidationWindow.Show(dckFile)

            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Parse images assign and write any NOT found to the ValidationErrors collection.
    ''' </summary>
    ''' <returns>True if images are missing meaning any image="" do not have an
    ''' equivalent imageMso, etc, attribute. Return false if all image attributes
    ''' have an associated file or image constant.</returns>
    ''' <remarks></remarks>
    Private Function _ValidateImages() As Boolean
        Dim found As Boolean = False
        Dim result As Boolean = False

        ' Scan for all statements that contain image=.
        With _EditorWindow.Scintilla1
            ' WordStart means the match must begin a word, so attributes such as getImage= are not
            ' matched.
            Dim ranges As List(Of ScintillaNet.Range) = .FindReplace.FindAll("image=", ScintillaNet.SearchFlags.WordStart)

            ' Loop through statements found.
            For Each range As ScintillaNet.Range In ranges
                found = False

                ' Get the last line of match.
                Dim keywords() As String = range.EndingLine.Text.Trim.Split(New Char() {" "c})
                Dim imageName As String = Nothing

                ' Loop through the list of keywords to find image=.
                For Each keyword As String In keywords
                    If keyword.StartsWith("image") Then
                        ' For a token image="rId5"/>, the replacements leave rId5/> and the
                        ' pattern returns "rId5".
                        imageName = Me._ValidationImageRegEx(keyword.Replace("image=", "").Replace("""", ""))
                    End If
                Next

                ' Loop through ImageList to see if this image provide was found
                ' in the image collection window for this particular customUI Part.
                For Each li As ListViewItem In _EditorWindow.ListView1.Items
                    If li.Text = imageName Then
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                    Dim item As ValidationErrors

                    item = New ValidationErrors()
                    item.customUIPart = [Enum].GetName(GetType(OfficeUIEditor.modGlobal.XMLParts), Me.ActivePart)
                    item.errorMsg = String.Format("The customUI Image '{0}' is not assigned to this customUI Part.", imageName)
                    ' Number is 0-based; +1 matches the 1-based lines in the list.
                    item.errorLine = range.EndingLine.Number + 1
                    item.errorFix = "Assign unknown image or remove from XML."

                    Call errors.Add(item)

                    result = True
                End If
            Next
        End With

        Return result
    End Function

    ''' <summary>
    ''' Returns the first run of letters, digits and underscores, or Nothing when the value holds
    ''' none.
    ''' </summary>
    Private Function _ValidationImageRegEx(ByVal Value As String) As String
        Dim regEx As System.Text.RegularExpressions.Regex
        Dim match As System.Text.RegularExpressions.Match

        regEx = New System.Text.RegularExpressions.Regex("([A-Za-z0-9_]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        match = regEx.Match(Value)

        If match.Success Then
            Return match.Groups.Item(1).Value
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' With SurroundWithApostrophe True this returns the first quoted run of letters with its
    ''' apostrophes. For "The 'customUI' element" it returns "'customUI'", or Nothing when nothing
    ''' matches.
    ''' </summary>
    Private Function _ValidationImageRegEx(ByVal Value As String, _
                                           ByVal SurroundWithApostrophe As Boolean) As String
        If Not SurroundWithApostrophe Then
            Return _ValidationImageRegEx(Value)
        End If

        Dim regEx As System.Text.RegularExpressions.Regex
        Dim match As System.Text.RegularExpressions.Match

        regEx = New System.Text.RegularExpressions.Regex("('[A-Za-z]+')", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        match = regEx.Match(Value)

        If match.Success Then
            Return match.Groups.Item(1).Value
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Event to handle informational, warning and errors conducted
    ''' in the XML validation process.
    ''' </summary>
    ''' <param name="sender">Sender of the event.</param>
    ''' <param name="e">Object containing error information.</param>
    ''' <remarks></remarks>
    Private Sub XmlValidationEventHandler(ByVal sender As Object, _
                                          ByVal e As ValidationEventArgs)
        ' Every warning or error marks the document invalid, even when no line is found below and
        ' no row is added.
        SyncLock Me
            _hasXmlError = True
        End SyncLock

        Dim strMessage As String = Nothing
        Dim strFixes As String = Nothing
        Dim editor As ScintillaNet.Scintilla = _EditorWindow.Scintilla1
        ' Quoted names of letters, digits and underscores match (e.g. 'b1' in "'b1' is already used
        ' as an ID."); a name holding colons is not picked up, and with no match no row is added.
        ' With two or more matches the second is used; in "'a' ... 'b'" that is 'b'.
        Dim matchCollection As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(e.Message, "(\'[A-Za-z0-9_]+')")
        Dim match As System.Text.RegularExpressions.Match
        Dim range As ScintillaNet.Range

        ' More than likely, if this happens to be true, then there
        ' could be 2 errors per line - treat as is as expected token
        ' encountered vs what value.
        If matchCollection.Count > 1 Then
            match = matchCollection(1)
        Else
            match = If(matchCollection.Count = 1, matchCollection(0), System.Text.RegularExpressions.Match.Empty)
        End If

        ' The inner message can name an empty value as ''. When it holds at least two of them, the
        ' second replaces the word match, so the search below looks for an empty attribute value
        ' ("").
        If Not e.Exception.InnerException Is Nothing Then
            ' Error: '<' is an unexpected token. The expected token is '"'.
            ' Add to ListView.
            Dim reg As System.Text.RegularExpressions.Regex
            Dim data As System.Text.RegularExpressions.MatchCollection

            reg = New System.Text.RegularExpressions.Regex("(\'')", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

            data = reg.Matches(e.Exception.InnerException.Message)

            If data.Count > 1 Then
                match = data(1)
            End If

            ' Save message.
            strMessage = e.Exception.InnerException.Message
        End If

        ' Did we find anything?
        If match.Success Then
            ' If value of captured group is 2 apostrophes, then we are searching for empty value.
            ' Otherwise, look for the line containing the XML element or attribute.
            If match.Groups(1).Value = "''" Then
                range = editor.FindReplace.Find(match.Groups(1).Value.Replace("'", """"))
            Else
                range = editor.FindReplace.Find(match.Groups(1).Value.Replace("'", ""), ScintillaNet.SearchFlags.WholeWord)
            End If

            ' Did we find the offending line?
            If Not range Is Nothing Then
                Dim vldErrors As ValidationErrors

                vldErrors = New ValidationErrors()
                vldErrors.customUIPart = [Enum].GetName(GetType(OfficeUIEditor.modGlobal.XMLParts), Me.ActivePart)
                vldErrors.errorLine = range.EndingLine.Number + 1

                If strMessage = Nothing Then
                    ' Without an inner message, the message is the text after the first ". ".
                    ' InStr gives a 1-based position that is used here as a 0-based start, so the
                    ' result begins with the space. For "A. B", InStr is 2 and Substring(2) is "
                    ' B". When there is no ". ", InStr is 0 and the whole message is kept.
                    strMessage = e.Message.Substring(InStr(e.Message, ". "))
                End If

                ' Removing the message leaves the first sentence as strFixes. The row then shows
                ' that sentence as the message and the rest as the fix. When nothing is left, the
                ' whole message is shown with a generic fix.
                strFixes = e.Message.Replace(strMessage, "")

                ' Is the detailed message provided?
                vldErrors.errorMsg = IIf(strFixes = "", strMessage, strFixes)
                vldErrors.errorFix = IIf(strFixes <> "", strMessage, "Fix Element or Attribute in question.")

                Call Me.errors.Add(vldErrors)
            End If
        End If
    End Sub

#End Region

#Region "Bookmark Routines"

    ''' <summary>
    ''' Clears all bookmarks s et by the user in the editor window.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearAllBookMarks()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' Remove all bookmarks.
        _EditorWindow.Scintilla1.Markers.DeleteAll(1)
    End Sub

    ''' <summary>
    ''' Move cursor to next bookmark.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NextBookmark()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        Dim line As ScintillaNet.Line

        ' Find the next bookmark, if any.
        line = _EditorWindow.Scintilla1.Markers.FindNextMarker(_EditorWindow.Scintilla1.Markers.Item(1).Mask)

        ' If none, then exit.
        If line Is Nothing Then Exit Sub

        ' Select, if one was found.
        line.Select()
    End Sub

    ''' <summary>
    ''' Move cursor to previous bookmark.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PreviousBookmark()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        Dim line As ScintillaNet.Line

        ' Find the previous bookmark, if any.
        line = _EditorWindow.Scintilla1.Markers.FindPreviousMarker(_EditorWindow.Scintilla1.Markers.Item(1).Mask)

        ' If none, then exit.
        If line Is Nothing Then Exit Sub

        ' Select, if one was found.
        line.Select()
    End Sub

    ''' <summary>
    ''' Basic toggling of bookmark in editor window.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ToggleBookmark()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        ' Toggling a Bookmark on the current line
        Dim line As ScintillaNet.Line = _EditorWindow.Scintilla1.Lines(_EditorWindow.Scintilla1.Caret.LineNumber)
        ' Only the bookmark's own bit counts, so a line with validation marker 2 takes one too.
        If (line.GetMarkerMask() And _EditorWindow.Scintilla1.Markers.Item(1).Mask) = 0 Then
            ' There is no Mask so we carete a bookmark
            line.AddMarker(1)
        Else
            ' There is a Mask so we delete a bookmark 
            line.DeleteMarker(1)
        End If
    End Sub

#End Region

#Region "Comment Out"

    Public Sub CommentOut()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            With .Selection.Range
                ' The selection is wrapped as it stands; an empty selection inserts "<!---->".
                .Text = "<!--" & .Text & "-->"
            End With
        End With
    End Sub

    Public Sub UnComment()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            With .Selection.Range
                ' Every comment delimiter inside the selection is removed, not only the outer
                ' pair.
                .Text = .Text.Replace("<!--", "").Replace("-->", "")
            End With
        End With
    End Sub

#End Region

#Region "Undo Redo"

    ''' <summary>
    ''' Revert to last point in time.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Undo()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .UndoRedo.Undo()
        End With
    End Sub

    ''' <summary>
    ''' Redo the last undone action.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Redo()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .UndoRedo.Redo()
        End With
    End Sub

#End Region

#Region "Cut Copy and Paste"

    ''' <summary>
    ''' Removes selected text from XML file and places on clipboard.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Cut()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .Clipboard.Cut()
        End With
    End Sub

    ''' <summary>
    ''' Copy selected text from XML file and write on clipboard.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Copy()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .Clipboard.Copy()
        End With
    End Sub

    ''' <summary>
    ''' Paste selected text to XML file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Paste()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .Clipboard.Paste()
        End With
    End Sub

    ''' <summary>
    ''' Select whole contents of XML file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectAll()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .Selection.SelectAll()
        End With
    End Sub

#End Region

#Region "Zoom Routines"

    ''' <summary>
    ''' Increases the zoom level of the text editor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ZoomIn()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .ZoomIn()
        End With
    End Sub

    ''' <summary>
    ''' Decreases the zoom level of the text editor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ZoomOut()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .ZoomOut()
        End With
    End Sub

    ''' <summary>
    ''' Sets zoom to 0 - Default.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ZoomReset()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            ' 0 is Scintilla's default zoom; ZoomIn and ZoomOut move it by steps above or below.
            .Zoom = 0
        End With
    End Sub

#End Region

#Region "Finding Searching"

    ''' <summary>
    ''' Search for the next occurrence of the last search string.
    ''' </summary>
    Public Sub FindNext()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            ' Determine if there was a string to find.
            ' If there was not then exit.
            If .FindReplace.Window.MruFind.Count = 0 Then Exit Sub
            ' The last element of the find dialog's MRU list is used, so Find Next needs the
            ' dialog to have been used at least once.
            _LastFindString = .FindReplace.Window.MruFind(.FindReplace.Window.MruFind.Count - 1)

            Dim range As ScintillaNet.Range = .FindReplace.FindNext(_LastFindString)
            If range IsNot Nothing Then range.Select()
        End With
    End Sub

    ''' <summary>
    ''' Search for the previous occurrence of the last search string.
    ''' </summary>
    Public Sub FindPrevious()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            ' Determine if there was a string to find.
            ' If there was not then exit.
            If .FindReplace.Window.MruFind.Count = 0 Then Exit Sub
            ' The same MRU entry as Find Next is used, searching backwards.
            _LastFindString = .FindReplace.Window.MruFind(.FindReplace.Window.MruFind.Count - 1)

            Dim range As ScintillaNet.Range = .FindReplace.FindPrevious(_LastFindString)
            If range IsNot Nothing Then range.Select()
        End With
    End Sub

    ''' <summary>
    ''' Search for the current string as it is being typed.
    ''' </summary>
    Public Sub IncrementalSearch()
        If _EditorWindow Is Nothing Then
            Exit Sub
        End If

        With _EditorWindow.Scintilla1
            .FindReplace.IncrementalSearch()
        End With
    End Sub

#End Region

#Region "Package Related Actions"

    ''' <summary>
    ''' Actions to perform when package is loaded.
    ''' </summary>
    Private Sub PackageLoaded()
        ' Suspend events - do not update until completed.
        Me.SuspendLayout()

        ' Set a custom icon based on the file type loaded.
        Select Case Package.DocumentType()
            Case Is = DocumentTypes.Excel
                Me.Icon = My.Resources.page_white_excel_ico
            Case Is = DocumentTypes.Word
                Me.Icon = My.Resources.page_white_word_ico
            Case Is = DocumentTypes.PowerPoint
                Me.Icon = My.Resources.page_white_powerpoint_ico
        End Select

        ' Set document as read-only if it is reported as such.
        Dim readOnlySuffix As String = If(Package.IsReadOnly, String.Concat(" (", My.Resources.idsReadOnly, ")"), String.Empty)

        ' Set edit options appropriately.
        Call ChangePackageButtonState(True)

        ' Set text as filename title.
        Me.TabText = Path.GetFileName(Package.FileName) & readOnlySuffix

        ' Set text as full package path.
        Me.ToolTipText = Package.FileName

        ' Resume events.
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Actions to perform when package is closed.
    ''' </summary>
    Private Sub PackageClosed()
        ' Suspend events - do not update until completed.
        Me.SuspendLayout()

        ' Cleanup.
        If Not _EditorWindow Is Nothing Then
            _EditorWindow.Scintilla1.Text = String.Empty
            ' Modified is reset after clearing, so the emptied text does not count as an unsaved
            ' change.
            _EditorWindow.Scintilla1.Modified = False
        End If

        ' Disable various toolbar buttons.
        Call ChangePackageButtonState(False)

        ' Resume events.
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Checks if it is ok to trash document being discarded.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OKToTrash() As Boolean
        ' No sense continuing if package is not instantiated or
        ' if it a package data has been changed.
        If Package Is Nothing Then Return True
        If Not Package.IsDirty Then Return True

        Select Case MessageBox.Show(Me, My.Resources.idsAskForSaveChanges, _
                                    Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case Is = DialogResult.Yes
                ' Yes returns the result of Save, so a failed validation or a save error keeps the
                ' document open.
                Return Save()
            Case Is = DialogResult.No
                Return True
            Case Is = DialogResult.Cancel
                Return False
        End Select
    End Function

#End Region

#Region "Explorer Related Actions"

    ''' <summary>
    ''' Open a part for editing. This method will check if editor window contains unsaved changes
    ''' and prompt the user if these changes should be saved prior to attempting a new edit operation.
    ''' </summary>
    ''' <param name="partType">XML part to be loaded into editor.</param>
    ''' <remarks></remarks>
    Friend Sub OpenPart(ByVal partType As modGlobal.XMLParts)
        ' Ask if file has changes and if they need to be saved before opening a new
        ' XML data in the editor. If function returns False, then the user needs to choose 
        ' an option before opening a new XML data.
        If Not ClosePart() Then Exit Sub

        ' ActivePart changes only after ClosePart succeeds, so a cancelled prompt keeps the
        ' current part active.
        Me._ActivePart = partType

        ' Load the part into the editor.
        Call LoadPart(partType)
    End Sub

    ''' <summary>
    ''' Open a part for editing. If checkFile is true, this method will ask if unsaved
    ''' changes in the editor window should be saved.
    ''' </summary>
    ''' <param name="partType">XML part to be loaded into editor.</param>
    ''' <param name="checkFile">If true, prompt to save the contents of the editor
    ''' when it is dirty.</param>
    ''' <remarks></remarks>
    Friend Sub OpenPart(ByVal partType As modGlobal.XMLParts, _
                        ByVal checkFile As Boolean)
        ' Ask if file has changes and if they need to be saved before opening a new
        ' XML data in the editor. If function returns False, then the user needs to choose 
        ' an option before opening a new XML data.
        If Not ClosePart(checkFile) Then Exit Sub

        ' With checkFile False the save prompt is skipped and any unsaved editor text is dropped.
        Me._ActivePart = partType

        ' Load the part into the editor.
        Call LoadPart(partType)
    End Sub

    ''' <summary>
    ''' Assess current state of document and active part and close all
    ''' open windows.
    ''' </summary>
    ''' <param name="CheckFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ClosePart(Optional ByVal CheckFile As Boolean = True) As Boolean
        If CheckFile Then
            ' Assess if document is dirty - requires action.
            If Package.IsDirty And Not _EditorWindow Is Nothing Then
                If Not _OkToSwitchPart() Then Return False
            End If
        End If

        If Not _EditorWindow Is Nothing Then
            _EditorWindow.Close()
        End If

        If Not _ValidationWindow Is Nothing Then _ValidationWindow.Close()

        Return True
    End Function

    ''' <summary>
    ''' Performs actions on initial load of the editor.
    ''' </summary>
    ''' <param name="partType">Custom UI part to load into the editor.</param>
    ''' <remarks></remarks>
    Friend Sub LoadPart(ByVal partType As modGlobal.XMLParts)
        ' A new editor window is created for each part, and it is read-only whenever the package
        ' is.
        _EditorWindow = New frmEditor(Package, partType)
        _EditorWindow.Scintilla1.IsReadOnly = Package.IsReadOnly

        ' Load data into editor window.
        Dim part As PackageManager.Part = Package.GetPart(partType)
        _EditorWindow.Scintilla1.Text = part.ReadCustomUI()
        ' Emptying the undo buffer after loading keeps Undo from reverting to the empty editor.
        _EditorWindow.Scintilla1.UndoRedo.EmptyUndoBuffer()

        Call LoadImages(partType)

        ' Display the editor window.
        _EditorWindow.Show(dckFile)
    End Sub

    ''' <summary>
    ''' Load all images in a package that are available to the current part.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub LoadImages()
        Call LoadImages(_ActivePart)
    End Sub
    ''' <summary>
    ''' Load all images in a package that are available to the current part.
    ''' </summary>
    ''' <param name="partType">Enumerated type to identify the active part Microsoft.Office.RibbonX.v12</param>
    ''' <remarks></remarks>
    Friend Sub LoadImages(ByVal partType As modGlobal.XMLParts)
        If _EditorWindow Is Nothing Then Exit Sub

        Dim images As List(Of PackageManager.Images.ImageContainer)

        ' Read all images related to Office doocument.
        Dim imageCol As New PackageManager.Images(Package, partType)

        ' Load images available for this package.
        images = imageCol.FromPart.GetImages()

        ' Images available to customUI.xml and document.xml.rels
        ' Removes all available images in the editor window.
        _EditorWindow.ListView1.Items.Clear()

        ' Clear all images from the image list.
        _EditorWindow.ListView1.SmallImageList.Images.Clear()
        _EditorWindow.ListView1.LargeImageList.Images.Clear()

        For Each imageData As PackageManager.Images.ImageContainer In images
            _EditorWindow.ListView1.SmallImageList.Images.Add( _
                imageData.RelationshipID, imageData.Image)
            _EditorWindow.ListView1.LargeImageList.Images.Add( _
                imageData.RelationshipID, imageData.Image)

            ' The relationship ID is both the item text and the image key. _ValidateImages
            ' compares image names against this text.
            Dim listItem As New ListViewItem(imageData.RelationshipID, imageData.RelationshipID)
            listItem.SubItems.Add(imageData.Image.Size.Width & " x " & imageData.Image.Size.Height, Color.Gray, listItem.BackColor, listItem.Font)
            listItem.SubItems.Add(imageData.Extension, Color.Gray, listItem.BackColor, New Font(listItem.Font, FontStyle.Italic))
            listItem.Tag = imageData

            _EditorWindow.ListView1.Items.Add(listItem)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Check to see if it is ok to forego current contents of the editor.
    ''' </summary>
    ''' <returns>True if editor window does not exist, document is not dirty or user chooses 
    ''' not to save changes. Return false if the user cancels.</returns>
    ''' <remarks></remarks>
    Private Function _OkToSwitchPart() As Boolean
        ' No sense of continuing if package data has not been changed.
        If Not Package.IsDirty Then Return True

        Select Case MessageBox.Show(Me, My.Resources.idsAskForSaveChanges, _
                                    Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            Case Is = DialogResult.Yes
                ' The editor text is written into the package only when validation passes, because
                ' AndAlso skips SavePart otherwise. A failure on either step blocks the part
                ' switch.
                Return _EditorWindow Is Nothing OrElse _
                       (ValidateXML(False) AndAlso Package.SavePart(DirectCast(_ActivePart, OfficeUIEditor.PackageManager.Part.CustomUIParts), _EditorWindow.Scintilla1.Text))
            Case Is = DialogResult.No
                Return True
            Case Is = DialogResult.Cancel
                Return False
        End Select
    End Function

#Region "Show Error Routines"

    ''' <summary>
    ''' Display error.
    ''' </summary>
    ''' <param name="errorText"></param>
    ''' <remarks></remarks>
    Private Sub ShowError(ByVal errorText As String)
        MessageBox.Show(Me, errorText, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

#Region "Miscellaneous Functions"

    ''' <summary>
    ''' Add a tab for capturing the callbacks from programmer friendly XML data.
    ''' </summary>
    ''' <param name="callbacks">Contents to display on the Tab page.</param>
    ''' <remarks></remarks>
    Private Sub AddCallbacksTab(ByVal callbacks As String)
        _EditorWindow.Scintilla2.Text = callbacks
        ' SelectTab takes a zero-based index, so 2 selects the third tab page.
        _EditorWindow.TabControl1.SelectTab(2)
    End Sub

    ''' <summary>
    ''' Based on the document being saved or not, allow the user to
    ''' perform a relatively certain function.
    ''' </summary>
    ''' <param name="hasDocument">Has document or has been modified.</param>
    ''' <remarks></remarks>
    Private Sub ChangePackageButtonState( _
        ByVal hasDocument As Boolean)

        ' The caption is reset to the application title on every call.
        Me.Text = My.Application.Info.Title

        If Package.IsDirty Or hasDocument Then
            ' Save stays disabled for read-only packages. When hasDocument is False and the
            ' package is not dirty, the Save items keep their previous state.
            frmMain.miSave.Enabled = hasDocument AndAlso Not Package.IsReadOnly
            frmMain.tsiSave.Enabled = hasDocument AndAlso Not Package.IsReadOnly
        End If

        frmMain.miSaveAs.Enabled = hasDocument
        frmMain.miPrintPreview.Enabled = hasDocument
        frmMain.miPrint.Enabled = hasDocument
        frmMain.tsiPrint.Enabled = hasDocument
    End Sub

#End Region

#Region "Drag and Drop Events"

    Private Sub dckFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dckFile.DragDrop
        ' Dropped files are handled in order. A file that loads as an image is imported, an Office
        ' document is opened in its own window, and anything else gets a warning.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Retrieve the file name from the DataObject.
            Dim strFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Import the file by adding it to the parts collection and add the image
            ' to the Relationship collection in document.xml.rels
            Dim fileName As String
            For Each fileName In strFiles
                If _IsValidImage(fileName) Then
                    ' The image is added to the document first and then to the part. If either add
                    ' fails, the remaining dropped files are skipped, and an add to the document
                    ' that already succeeded stays.
                    If Not Package.Images.FromDocument.AddImage(fileName) Then
                        Exit Sub
                    End If

                    If Not New PackageManager.Images(Package, _ActivePart).FromPart.AddImage(fileName) Then
                        Exit Sub
                    End If

                    ' The "*" marks unsaved changes in the tab title; SaveAs removes it.
                    Me.TabText = Path.GetFileName(Package.FileName) & "*"

                    ' Update document IsDirty state to True. A change occurred thus requiring the
                    ' save of the package.
                    Package.IsDirty = True

                    Me.LoadImages()
                    Me._ExplorerWindow.LoadExplorer()
                ElseIf _isValidDocument(fileName) Then
                    ' Open an document in a new process and allow the process to close itself
                    ' Creates a new instance for each of these windows.
                    Dim documentWindow As New frmDocumentParent(fileName)
                    documentWindow.Show(My.Forms.frmMain.dckPanel)

                    ' Load file into Recent files list.
                    My.Forms.frmMain.AddToRecent(fileName)
                Else
                    MessageBox.Show(String.Concat("The file you are attempting to import or open is not compatible with ", My.Application.Info.ProductName, "."), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Next
        End If
    End Sub

    Private Sub dckFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dckFile.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops get the Copy effect; any other data keeps the default effect, so no
            ' drop occurs.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Checks if the document is one that conforms to the main extensions supported by the Office Suite.
    ''' </summary>
    ''' <param name="fileName">Name of file or pseudo file name to be tested.</param>
    ''' <returns>True if extension supports are in the list or false if not in the list.</returns>
    ''' <remarks></remarks>
    Private Function _isValidDocument(ByVal fileName As String)
        Dim fileType As String = Path.GetExtension(fileName).Replace(".", "").ToLower()

        ' Contains accepts "xlsx", "xlsm", "docx", "dotm", "pptx", "potx" and similar, in any case.
        If fileType.Contains("xls") Or _
           fileType.Contains("xlt") Or fileType.Contains("xla") Or _
           fileType.Contains("doc") Or fileType.Contains("dot") Or _
           fileType.Contains("ppt") Or fileType.Contains("pot") Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
