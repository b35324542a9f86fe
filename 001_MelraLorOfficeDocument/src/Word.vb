Option Explicit On                 'Require explicit declaration of variables.
Option Strict On                   'Restrict implicit data type conversions to widening conversions.
Option Infer Off                   'Explicit declaration of variables required.

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.IO.Packaging
Imports System.Linq
Imports System.Windows.Forms
Imports System.Xml
Imports Microsoft.Win32
'************************************************************************************************
' *
' * Name                : Word
' *
' * Date Created        : 3/31/2010
' * Time Created        : 8:42 PM
' *
' * Language            : Visual Basic
' *
' *************************************************************************************************
' *
' * Description: 
' *   Create new Microsoft Word document files by using the OpenXML file format
' *
' *************************************************************************************************
''' <summary>
''' Builds new Word packages from XML templates stored as resources, picking the main content type
''' from the file extension. It can also retype the main part of a package that is already open.
''' </summary>
Public Class Word
#Region "Class Variables"
    Private m_DocumentContentType As String
    Private m_FullPath As String
    ''' <summary>
    ''' Set only by _StoreContentType, and holds the format of the last extension that matched.
    ''' </summary>
    Private m_eType As eWDFileFormats
    ''' <summary>
    ''' With the parameterless constructor this stays at xl2007, the enum's zero value.
    ''' </summary>
    Private m_eVersion As eWDVersions

    Private Const relationSchema_2006 As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
    Private Const relationSchema_2007 As String = "http://schemas.microsoft.com/office/2007/relationships/"
    Private Const m_StylesWithEffectsContentType As String = "application/vnd.ms-word.stylesWithEffects+xml"
    Private Const m_StylesContentType As String = "application/vnd.openxmlformats-officedocument.wordprocessingml.styles+xml"
    Private Const m_SettingsContentType As String = "application/vnd.openxmlformats-officedocument.wordprocessingml.settings+xml"
    Private Const m_WebSettingsContentType As String = "application/vnd.openxmlformats-officedocument.wordprocessingml.webSettings+xml"
    Private Const m_FontTableContentType As String = "application/vnd.openxmlformats-officedocument.wordprocessingml.fontTable+xml"

#End Region
    ' *
    ' * Supported MS Word Version
    ' *
    Public Enum eWDVersions
        xl2007     ' Rel-1
        xl2010     ' Rel-2
    End Enum

    ' *
    ' * Supported MS Word File Formats
    ' *
    Public Enum eWDFileFormats
        docx
        docm
        dotx
        dotm
    End Enum

#Region "Properties"
    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  MS Word version of the document
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public ReadOnly Property DocumentVersion() As eWDVersions
        Get
            Return m_eVersion
        End Get
    End Property
#End Region

#Region "Constructor"
    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Default Constructor
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public Sub New(ByVal eVersion As eWDVersions)
        m_eVersion = eVersion
    End Sub
    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Default Constructor
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public Sub New()
    End Sub
#End Region

#Region "Private Functions"
    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Read document.xml content and return
    ' *  an XmlDocument reference
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Private Function _ReadDocumentContent(pkg As Package) As XmlDocument

        ' Loads the whole body of /word/document.xml into memory as a DOM.
        Dim xmlDoc As New XmlDocument
        Dim u As New Uri("/word/document.xml", UriKind.Relative)
        Dim part As PackagePart = pkg.GetPart(u)

        Using sr As New StreamReader(part.GetStream(FileMode.Open, FileAccess.Read))

            If (sr Is Nothing) Then Return Nothing
            xmlDoc.LoadXml(sr.ReadToEnd)
            sr.Close()

        End Using

        Return xmlDoc
    End Function

    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Based on the file extension, save the
    ' *  corresponding document's content type
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Private Sub _StoreContentType(strExt As String)
        ' The extension is matched in lower case against the enum names, so "DOCX" selects docx.
        ' An unknown extension or none matches no case, and m_eType and m_DocumentContentType then
        ' keep whatever they held before.
        Select Case strExt.ToLower()
            Case System.Enum.GetName(GetType(eWDFileFormats), eWDFileFormats.docx)
                m_eType = eWDFileFormats.docx
                m_DocumentContentType = "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml"

            Case System.Enum.GetName(GetType(eWDFileFormats), eWDFileFormats.docm)
                m_eType = eWDFileFormats.docm
                m_DocumentContentType = "application/vnd.ms-word.document.macroEnabled.main+xml"

            Case System.Enum.GetName(GetType(eWDFileFormats), eWDFileFormats.dotx)
                m_eType = eWDFileFormats.dotx
                m_DocumentContentType = "application/vnd.openxmlformats-officedocument.wordprocessingml.template.main+xml"

            Case System.Enum.GetName(GetType(eWDFileFormats), eWDFileFormats.dotm)
                m_eType = eWDFileFormats.dotm
                m_DocumentContentType = "application/vnd.ms-word.template.macroEnabledTemplate.main+xml"

        End Select

    End Sub

    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Create a new OpenXML MS Word document as a XmlDocument object 
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Private Function _CreateDocument() As XmlDocument
        Dim xmlDoc As New XmlDocument

        ' Every version other than xl2007 loads the 2010 template.
        If (m_eVersion = eWDVersions.xl2007) Then
            xmlDoc.LoadXml(My.Resources.wd_DocumentXML_2007)
        Else
            xmlDoc.LoadXml(My.Resources.wd_DocumentXML_2010)
        End If


        Return xmlDoc
    End Function

    Private Function _CreateStylesWithEffects() As XmlDocument
        Dim xmlDoc As New XmlDocument

        xmlDoc.LoadXml(My.Resources.wd_StylesWithEffectsXML_2010)


        Return xmlDoc
    End Function

    Private Function _CreateStyles() As XmlDocument
        Dim xmlDoc As New XmlDocument

        xmlDoc.LoadXml(My.Resources.wd_StylesXML_2010)


        Return xmlDoc
    End Function

    Private Function _CreateSettings() As XmlDocument
        Dim xmlDoc As New XmlDocument

        xmlDoc.LoadXml(My.Resources.wd_SettingsXML_2010)


        Return xmlDoc
    End Function

    Private Function _CreateWebSettings() As XmlDocument
        Dim xmlDoc As New XmlDocument

        xmlDoc.LoadXml(My.Resources.wd_WebSettingsXML_2010)


        Return xmlDoc
    End Function

    Public Function _CreateFontTable() As XmlDocument
        Dim xmlDoc As New XmlDocument

        xmlDoc.LoadXml(My.Resources.wd_FontTableXML_2010)


        Return xmlDoc
    End Function

    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Generate a new OpenXML MS Word file
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Private Function _Generate() As Boolean
        Dim pkg As Package = Nothing
        Try

            Dim u As Uri
            Dim partDocument As PackagePart
            Dim uDummy As New Uri("/default.xml", UriKind.Relative)

            ' Create the package
            pkg = Package.Open(m_FullPath, FileMode.Create, FileAccess.ReadWrite)

            ' Create a dummy XML file that contains basic OpenXML information.
            ' It will be removed at the end of the process
            pkg.CreatePart(uDummy, "application/xml")

            Dim xmlDoc As XmlDocument = _CreateDocument()

            ' Create word/document.xml part
            u = New Uri("/word/document.xml", UriKind.Relative)

            ' The content type comes from the last _StoreContentType call, so it follows the file
            ' extension and not the version.
            partDocument = pkg.CreatePart(u, m_DocumentContentType)
            ' Closing the writer pushes its buffer into the part stream, and this must happen
            ' before pkg.Flush. Otherwise the flush could write an empty or partial part.
            Dim sw As New StreamWriter(partDocument.GetStream(FileMode.Create, FileAccess.Write))

            xmlDoc.Save(sw)
            sw.Close()
            pkg.Flush()

            ' Create Relationship /_rels/.rels with /word/document.xml part
            pkg.CreateRelationship(u, TargetMode.Internal, relationSchema_2006 & "officeDocument", "rId1")

            ' Only the 2010 version gets the style, settings and web-settings parts; a 2007 file
            ' holds the main document alone.
            If (m_eVersion = eWDVersions.xl2010) Then

                ' Create word/_rels/document.xml.rels part
                ' Create word/stylesWithEffects.xml part
                Dim partStyles As PackagePart
                Dim swStyles As StreamWriter
                Dim xmlDocStyles As XmlDocument
                Dim u1, u2 As Uri

                ' Create styles XML file
                xmlDocStyles = _CreateStylesWithEffects()

                u1 = New Uri("/word/stylesWithEffects.xml", UriKind.Relative)
                ' Relationship targets on a part resolve against that part's folder, so
                ' "stylesWithEffects.xml" points to /word/stylesWithEffects.xml. The ids rId1 to
                ' rId4 live in word/_rels/document.xml.rels, apart from the package-level rId1 in
                ' /_rels/.rels. Any new relationship on this part needs an id not yet used here.
                u2 = New Uri("stylesWithEffects.xml", UriKind.Relative)
                partStyles = pkg.CreatePart(u1, m_StylesWithEffectsContentType)
                swStyles = New StreamWriter(partStyles.GetStream(FileMode.Create, FileAccess.Write))

                xmlDocStyles.Save(swStyles)
                swStyles.Close()
                pkg.Flush()

                ' Create Relationship /word/_rels/document.xml.rels with word/stylesWithEffects.xml
                partDocument.CreateRelationship(u2, TargetMode.Internal, relationSchema_2007 & "stylesWithEffects", "rId1")

                ' Styles
                xmlDocStyles = _CreateStyles()
                u1 = New Uri("/word/styles.xml", UriKind.Relative)
                u2 = New Uri("styles.xml", UriKind.Relative)
                partStyles = pkg.CreatePart(u1, m_StylesContentType)
                swStyles = New StreamWriter(partStyles.GetStream(FileMode.Create, FileAccess.Write))

                xmlDocStyles.Save(swStyles)
                swStyles.Close()
                pkg.Flush()

                ' Create Relationship /word/_rels/document.xml.rels with word/styles.xml
                partDocument.CreateRelationship(u2, TargetMode.Internal, relationSchema_2006 & "styles", "rId2")

                ' Settings
                xmlDocStyles = _CreateSettings()
                u1 = New Uri("/word/settings.xml", UriKind.Relative)
                u2 = New Uri("settings.xml", UriKind.Relative)
                partStyles = pkg.CreatePart(u1, m_SettingsContentType)
                swStyles = New StreamWriter(partStyles.GetStream(FileMode.Create, FileAccess.Write))

                xmlDocStyles.Save(swStyles)
                swStyles.Close()
                pkg.Flush()

                ' Create Relationship /word/_rels/document.xml.rels with word/settings.xml
                partDocument.CreateRelationship(u2, TargetMode.Internal, relationSchema_2006 & "settings", "rId3")

                ' WebSettings
                xmlDocStyles = _CreateWebSettings()
                u1 = New Uri("/word/webSettings.xml", UriKind.Relative)
                u2 = New Uri("webSettings.xml", UriKind.Relative)
                partStyles = pkg.CreatePart(u1, m_WebSettingsContentType)
                swStyles = New StreamWriter(partStyles.GetStream(FileMode.Create, FileAccess.Write))

                xmlDocStyles.Save(swStyles)
                swStyles.Close()
                pkg.Flush()

                ' Create Relationship /word/_rels/document.xml.rels with word/webSettings.xml
                partDocument.CreateRelationship(u2, TargetMode.Internal, relationSchema_2006 & "webSettings", "rId4")

            End If

            ' Remove the dummy package part.
            pkg.DeletePart(uDummy)
            pkg.Flush()
            ' Close writes the finished package to m_FullPath. Any exception before this point,
            ' from the path, the XML resources or the packaging calls, becomes False, and the
            ' exception details are discarded.
            pkg.Close()

            Return True
        Catch ex As Exception
            ' The package is closed, so that the file is not left open.
            If pkg IsNot Nothing Then pkg.Close()

            Return False
        End Try

    End Function

#End Region

#Region "Public Functions"
    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Generate a new OpenXML MS Word file
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public Function GenerateDocument(FullPath As String) As Boolean

        m_FullPath = FullPath

        ' GetExtension keeps one leading dot, so "C:\Docs\Report.docm" gives ".docm" and then
        ' "docm", which selects the macro-enabled main content type.
        _StoreContentType(Path.GetExtension(FullPath).Replace(".", ""))

        Return _Generate()
    End Function

    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Generate a new OpenXML MS Word file
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public Function GenerateDocument(filePath As String, fileName As String) As Boolean

        ' Path.Combine ignores filePath when fileName is itself a rooted path.
        Return GenerateDocument(Path.Combine(filePath, fileName))
    End Function

    ' *********************************************************************************
    ' *
    ' *  <summary>
    ' *  Save a current package into a new file name
    ' *  
    ' *  This feature is helpful when you need to process a file that already exist
    ' *  into the settings folder, and want to save it as
    ' *  </summary>
    ' *
    ' *********************************************************************************
    Public Function SaveAs(pkg As System.IO.Packaging.Package, NewName As String) As Boolean
        Dim u As Uri = Nothing

        m_FullPath = NewName

        Try
            ' Process document.xml
            ' Because we cannot remove a Part from a package
            ' we create a new part and save it
            ' Also, we save the main document content type,
            ' so we set the value based on the save new file format
            u = New Uri("/word/document.xml", UriKind.Relative)
            ' The body must be read before the part is deleted below, since nothing else keeps its
            ' content. If the package has no /word/document.xml, GetPart throws and the method
            ' returns False.
            Dim xmlDoc As XmlDocument = _ReadDocumentContent(pkg)

            ' NewName is used here only for its extension, which selects the main content type of
            ' the recreated part.
            _StoreContentType(Path.GetExtension(m_FullPath).Replace(".", ""))

            ' A part's content type cannot be changed in place, so switching format means deleting
            ' document.xml and creating it again under the same URI with the new type, with its
            ' relationships. The package is flushed but not closed; it belongs to the caller, who
            ' must still close it to finish writing.
            MainPart.Retype(pkg, u, m_DocumentContentType, xmlDoc)

            Return True

        Catch ex As Exception

            Return False
        End Try

    End Function

    Public Class Dialogs
#Region "Public Functions"

        ''' <summary>
        ''' Shows only the single filter that matches the requested format.
        ''' </summary>
        Public Function SaveDialog(ByVal Filter As eWDFileFormats) As SaveFileDialog
            Dim fdlgSaveAs As New SaveFileDialog
            With fdlgSaveAs

                ' Set SaveAs dialog box properties.
                .Title = "Save As Microsoft Word File"
                .AutoUpgradeEnabled = True
                .AddExtension = True
                Select Case Filter
                    Case eWDFileFormats.docx
                        .Filter = My.Resources.idsFilterWordDocxDocuments

                    Case eWDFileFormats.docm
                        .Filter = My.Resources.idsFilterWordDocmDocuments

                    Case eWDFileFormats.dotx
                        .Filter = My.Resources.idsFilterWordDotxDocuments

                    Case eWDFileFormats.dotm
                        .Filter = My.Resources.idsFilterWordDotmDocuments
                 End Select

                .FilterIndex = 0

            End With

            Return fdlgSaveAs
        End Function

        ' *********************************************************************************
        ' *
        ' *  <summary>
        ' *  Return a SaveFileDialog instance
        ' *  </summary>
        ' *
        ' *********************************************************************************
        Public Function SaveDialog() As SaveFileDialog
            Dim fdlgSaveAs As New SaveFileDialog
            With fdlgSaveAs

                ' Set SaveAs dialog box properties.
                .Title = "Save As Microsoft Word File"
                .AutoUpgradeEnabled = True
                .AddExtension = True
                ' Each resource string must itself be a "description|pattern" pair. Otherwise
                ' joining them with "|" gives an odd number of segments and the Filter setter
                ' rejects it.
                .Filter = My.Resources.idsFilterWordDocxDocuments + "|" + My.Resources.idsFilterWordDocmDocuments + "|" + My.Resources.idsFilterWordDotxDocuments + "|" + My.Resources.idsFilterWordDotmDocuments
                .FilterIndex = 0

            End With

            Return fdlgSaveAs
        End Function
        ' *********************************************************************************
        ' *
        ' *  <summary>
        ' *  Return a SaveFileDialog instance
        ' *  </summary>
        ' *
        ' *********************************************************************************
        Public Function CreateDialog(eVersion As eWDVersions) As SaveFileDialog
            ' The {0} placeholder receives the version year; any version other than xl2007 is
            ' titled 2010.
            Dim sTitle As String = "Create a Microsoft Word {0} File"

            If (eVersion = eWDVersions.xl2007) Then
                sTitle = String.Format(sTitle, "2007")

            Else
                sTitle = String.Format(sTitle, "2010")
            End If


            Dim fdlgSaveAs As New SaveFileDialog
            With fdlgSaveAs

                ' Set SaveAs dialog box properties.
                .Title = sTitle
                .AutoUpgradeEnabled = True
                .AddExtension = True
                .Filter = My.Resources.idsFilterWordDocxDocuments + "|" + My.Resources.idsFilterWordDocmDocuments + "|" + My.Resources.idsFilterWordDotxDocuments + "|" + My.Resources.idsFilterWordDotmDocuments
                .FilterIndex = 0

            End With

            Return fdlgSaveAs
        End Function

        ' *********************************************************************************
        ' *
        ' *  <summary>
        ' *  Return an OpenFileDialog instance
        ' *  </summary>
        ' *
        ' *********************************************************************************
        Public Function OpenDialog() As OpenFileDialog
            Dim fdlgOpen As New OpenFileDialog
            With fdlgOpen

                ' Set Open dialog box properties.
                .Title = My.Resources.idsOpenDocumentDialogTitle
                ' The "all documents" entry comes first, so the list order is all, docx, docm,
                ' dotx, dotm.
                .Filter = My.Resources.idsFilterWordAllDocuments + "|" + My.Resources.idsFilterWordDocxDocuments + "|" + My.Resources.idsFilterWordDocmDocuments + "|" + My.Resources.idsFilterWordDotxDocuments + "|" + My.Resources.idsFilterWordDotmDocuments
                .FilterIndex = 0
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                ' Puts the process current directory back after the dialog closes, so a folder
                ' picked by the user does not change later relative paths.
                .RestoreDirectory = True
                .AddExtension = True
                .AutoUpgradeEnabled = True


            End With

            Return fdlgOpen
        End Function
#End Region

    End Class

#End Region

End Class
