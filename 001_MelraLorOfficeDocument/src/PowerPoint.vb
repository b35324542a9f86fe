' Builds a one-slide PresentationML package on disk with System.IO.Packaging, and can give an
' already open package a new main-part content type. A nested class returns ready-made file
' dialogs. GeneratePresentation records the target path and lets _StoreContentType pick the
' main-part content type from the file extension. _Generate then writes the presentation, slide,
' theme, layout and master parts from resource XML and links them with relationships. Relationship
' ids exist only after each link is made, so AdjustPartXML writes them into the r:id attributes
' afterwards. The content type stored by the most recent _StoreContentType call is what both
' _Generate and SaveAs use.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.IO.Packaging
Imports System.Windows.Forms
Imports System.Xml

Public Class PowerPoint

#Region "Types and Enumerators"
    ''' <summary>
    ''' Content type for /ppt/presentation.xml, set by _StoreContentType and read when the main part
    ''' is created or retyped; it stays Nothing until a known extension has been seen.
    ''' </summary>
    Private m_PPTContentType As String

    ''' <summary>
    ''' Target file set by GeneratePresentation and opened by _Generate with FileMode.Create, so a
    ''' file already at this path is replaced.
    ''' </summary>
    Private m_FullPath As String

    ''' <summary>
    ''' The member names double as the accepted extensions, because _StoreContentType compares them
    ''' with the lowercased extension.
    ''' </summary>
    Public Enum ePPFileFormats
        pptx
        pptm
        potx
        potm
    End Enum

    ''' <summary>
    ''' xl2007 has the value 0 and is therefore the default when no version is given.
    ''' </summary>
    Public Enum ePPVersions
        xl2007
        xl2010
    End Enum


#Region " Dialogs declarations "
    ''' <summary>
    ''' Provides access to different save and open file dialogs for PowerPoint files.
    ''' </summary>
    ''' <remarks>
    ''' Returned dialog objects could be changed to fit specific needs.
    ''' </remarks>
    Public Class Dialogs
        ''' <summary>
        ''' Returns a save file dialog object.
        ''' </summary>
        ''' <param name="Filter">Filter level to be used. The filter can be used
        ''' to only show files for specific PowerPoint version.</param>
        Public Function SaveDialog(ByVal Filter As PowerPoint.ePPFileFormats) As SaveFileDialog
            ' Only the filter for the chosen format is set, so the dialog offers that single file
            ' type.
            Dim dlg As New SaveFileDialog()
            With dlg
                .Title = "Save As Microsoft PowerPoint File"
                .AutoUpgradeEnabled = True
                .AddExtension = True
                Select Case Filter
                    Case ePPFileFormats.pptx
                        .Filter = My.Resources.Resources.idsFilterPowerPointPptxDocuments
                    Case ePPFileFormats.pptm
                        .Filter = My.Resources.Resources.idsFilterPowerPointPptmDocuments
                    Case ePPFileFormats.potx
                        .Filter = My.Resources.Resources.idsFilterPowerPointPotxDocuments
                    Case ePPFileFormats.potm
                        .Filter = My.Resources.Resources.idsFilterPowerPointPotmDocuments
                End Select
                .FilterIndex = 0
            End With
            Return dlg
        End Function

        ''' <summary>
        ''' Returns a save file dialog object.
        ''' </summary>
        Public Function SaveDialog() As SaveFileDialog
            Dim dlg As New SaveFileDialog()
            With dlg
                .Title = "Save As Microsoft PowerPoint File"
                .AutoUpgradeEnabled = True
                .AddExtension = True
                ' Joining with "|" keeps the alternating description and pattern layout that
                ' Filter requires, as long as each resource string is one complete pair.
                .Filter = _
                    My.Resources.Resources.idsFilterPowerPointPptxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPptmDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotmDocuments
                .FilterIndex = 0
            End With
            Return dlg
        End Function

        ''' <summary>
        ''' Returns Create Dialog.
        ''' </summary>
        ''' <remarks>
        ''' For Microsoft Office Open Xml.
        ''' </remarks>
        Public Function CreateDialog(ByVal eVersion As ePPVersions) As SaveFileDialog
            ' Only the title depends on the version: xl2007 gives "Create a Microsoft PowerPoint
            ' 2007 File", and every other value gives the 2010 title.
            Dim t As String = "Create a Microsoft PowerPoint {0} File"
            If eVersion = ePPVersions.xl2007 Then
                t = String.Format(t, "2007")
            Else
                t = String.Format(t, "2010")
            End If
            Dim dlg As New SaveFileDialog()
            With dlg
                .Title = t
                .AutoUpgradeEnabled = True
                .AddExtension = True
                .Filter = _
                    My.Resources.Resources.idsFilterPowerPointPptxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPptmDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotmDocuments
                .FilterIndex = 0
            End With
            Return dlg
        End Function

        ''' <summary>
        ''' Returns an open file dialog object.
        ''' </summary>
        Public Function OpenDialog() As OpenFileDialog
            ' The all-documents filter comes ahead of the four single-format filters. The dialog
            ' starts in My Documents, and RestoreDirectory puts the working directory back after
            ' it closes.
            Dim dlg As New OpenFileDialog()
            With dlg
                .Title = My.Resources.Resources.idsOpenDocumentDialogTitle
                .Filter = My.Resources.Resources.idsFilterPowerPointAllDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPptxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPptmDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotxDocuments _
                    & "|" & My.Resources.Resources.idsFilterPowerPointPotmDocuments
                .FilterIndex = 0
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .RestoreDirectory = True
                .AddExtension = True
                .AutoUpgradeEnabled = True
            End With
            Return dlg
        End Function


    End Class

#End Region
#End Region

#Region "Properties"

#Region "PresentationVersion"
    ''' <summary>
    ''' Returns the version passed to the constructor, or xl2007 when the parameterless constructor
    ''' was used.
    ''' </summary>
    Public ReadOnly Property PresentationVersion() As PowerPoint.ePPVersions
        Get
            Return m_eVersion
        End Get
    End Property

#End Region

#End Region

#Region "Private members"
    ''' <summary>
    ''' Relationship type from the package root to presentation.xml; readers find the main part
    ''' through this type.
    ''' </summary>
    Private Const officeDocumentNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"

    Private Const relationshipNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
    Private Const corePropertiesSchema As String = "http://schemas.openxmlformats.org/package/2006/metadata/core-properties"
    Private Const docPropsVTypes As String = "http://schemas.openxmlformats.org/officeDocument/2006/docPropsVTypes"
    ''' <summary>
    ''' The same type constant is passed to CreateRelationship when linking and to
    ''' GetRelationshipsByType in AdjustPartXML, so both calls must use it for an id to be found.
    ''' </summary>
    Private Const slidePartNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/slide"

    Private Const appPartNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/extended-properties"

    Private Const themePartNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/theme"
    Private Const slidelayoutNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/slideLayout"
    Private Const slidemasterNamespace As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/slideMaster"


    ''' <summary>
    ''' Bound to the prefix "p" in AdjustPartXML, and relationshipNamespace to "r"; the XPath
    ''' expressions in _Generate depend on these two prefixes.
    ''' </summary>
    Private Const mainpartNamespace As String = "http://schemas.openxmlformats.org/presentationml/2006/main"

    ''' <summary>
    ''' Main content type for pptx only; _StoreContentType holds the types for the other three
    ''' formats as literals.
    ''' </summary>
    Private Const mainPartContentType As String = "application/vnd.openxmlformats-officedocument.presentationml.presentation.main+xml"
    Private Const slidePartContentType As String = "application/vnd.openxmlformats-officedocument.presentationml.slide+xml"
    Private Const slideLayoutContentType As String = "application/vnd.openxmlformats-officedocument.presentationml.slideLayout+xml"
    Private Const appPartContentType As String = "application/vnd.openxmlformats-officedocument.extended-properties+xml"
    Private Const corePartContentType As String = "application/vnd.openxmlformats-package.core-properties+xml"

    Private Const themePartContentType As String = "application/vnd.openxmlformats-officedocument.theme+xml"
    Private Const slidemasterContentType As String = "application/vnd.openxmlformats-officedocument.presentationml.slideMaster+xml"

    

    ''' <summary>
    ''' Format matched from the extension last passed to _StoreContentType.
    ''' </summary>
    Private m_eType As ePPFileFormats


    Private m_eVersion As ePPVersions

    ''' <summary>
    ''' Loads the package's /ppt/presentation.xml into a new document. GetPart throws when the part
    ''' is absent, and SaveAs turns that into False.
    ''' </summary>
    Private Function _ReadPresentationContent(ByVal pkg As System.IO.Packaging.Package) As System.Xml.XmlDocument
        Dim xmlDoc As New Xml.XmlDocument
        Dim u As New Uri("/ppt/presentation.xml", UriKind.Relative)
        Dim part As System.IO.Packaging.PackagePart = pkg.GetPart(u)
        Using sr As StreamReader = New StreamReader(part.GetStream(FileMode.Open, FileAccess.Read))
            If sr Is Nothing Then Return Nothing
            xmlDoc.LoadXml(sr.ReadToEnd())
            sr.Close()
        End Using
        Return xmlDoc
    End Function


    ''' <summary>
    ''' Loads part p into a document whose NameTable it shares with the namespace manager, and looks
    ''' up the attribute named by xpath. It writes into it the id of each relationship of the given
    ''' type from p, saving the whole part after each write, so the last id enumerated is the one
    ''' kept. _Generate creates one relationship of each type, so for example the single id "rId1"
    ''' ends up in the attribute. SelectSingleNode returns only the first match, and when the xpath
    ''' finds nothing the part is not rewritten.
    ''' </summary>
    Private Sub AdjustPartXML(ByVal xpath As String, ByVal p As PackagePart, ByVal relationship As String)
        Dim nt As NameTable = New NameTable()
        Dim nsmgr As XmlNamespaceManager = New XmlNamespaceManager(nt)
        nsmgr.AddNamespace("p", mainpartNamespace)
        nsmgr.AddNamespace("r", relationshipNamespace)

        Dim doc As New XmlDocument(nt)
        Using s As Stream = p.GetStream()
            doc.Load(s)
        End Using

        If (Not IsNothing(doc.SelectSingleNode(xpath, nsmgr))) Then
            For Each r As PackageRelationship In p.GetRelationshipsByType(relationship)
                doc.SelectSingleNode(xpath, nsmgr).Value = r.Id
                ' FileMode.Create truncates the part stream so the saved XML replaces the old
                ' content instead of overlaying it.
                Using s As Stream = p.GetStream(FileMode.Create, FileAccess.ReadWrite)
                    doc.Save(s)
                End Using
            Next
        End If
    End Sub

    ''' <summary>
    ''' Internal relationship from frompart to topart; the package assigns the id, which
    ''' AdjustPartXML can later read back.
    ''' </summary>
    Private Sub AddRelationship(ByVal frompart As PackagePart, ByVal topart As PackagePart, ByVal relationship As String)
        frompart.CreateRelationship(topart.Uri, TargetMode.Internal, relationship)
    End Sub

    ''' <summary>
    ''' Creates the part, makes a relationship of the given type from each part in relatewith to it,
    ''' then writes the XML. PackUriHelper.CreatePartUri turns "ppt/slides/slide1.xml" into
    ''' "/ppt/slides/slide1.xml". Passing the XML through XmlDocument makes malformed resource XML
    ''' throw here, which _Generate reports as False.
    ''' </summary>
    Private Function CreateExtendedPart(ByVal p As Package, ByVal xml As String, ByVal uri As String, ByVal contenttype As String, ByVal relationship As String, ByVal relatewith As PackagePart()) As PackagePart
        Dim part As PackagePart
        Dim oUri As Uri
        Dim xmlDoc As New XmlDocument

        oUri = PackUriHelper.CreatePartUri(New Uri(uri, UriKind.Relative))
        part = p.CreatePart(oUri, contenttype)

        For Each source As PackagePart In relatewith
            source.CreateRelationship(part.Uri, TargetMode.Internal, relationship)
        Next

        xmlDoc.LoadXml(xml)
        Using s As Stream = part.GetStream(FileMode.Create, FileAccess.Write)
            xmlDoc.Save(s)
        End Using
        Return part
    End Function

    ''' <summary>
    ''' Works like CreateExtendedPart, except that the relationship starts at the package itself
    ''' rather than at a part, which is how the root points at presentation.xml.
    ''' </summary>
    Private Function CreateBasicPart(ByVal xml As String, ByVal pptPackage As Package, ByVal uri As String, ByVal contentType As String, ByVal relType As String) As PackagePart
        Dim pptUri As Uri = PackUriHelper.CreatePartUri(New Uri(uri, UriKind.Relative))
        Dim pptPart As PackagePart = pptPackage.CreatePart(pptUri, contentType)
        pptPackage.CreateRelationship(pptPart.Uri, TargetMode.Internal, relType)
        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(xml)
        Using s As Stream = pptPart.GetStream(FileMode.Create, FileAccess.Write)
            xmlDoc.Save(s)
        End Using
        Return pptPart
    End Function

    ''' <summary>
    ''' Matches are exact after lowercasing, so the extension must come without its dot; an
    ''' unmatched value leaves both fields unchanged.
    ''' </summary>
    Private Sub _StoreContentType(ByVal strExt As String)
        Select Case strExt.ToLower()
            ' Enum.GetName returns the member name, such as "pptx", which the extension is matched
            ' against in lower case. Renaming an enum member therefore changes which extension is
            ' accepted.
            Case [Enum].GetName(GetType(ePPFileFormats), ePPFileFormats.pptx)
                m_eType = ePPFileFormats.pptx
                m_PPTContentType = mainPartContentType
            Case [Enum].GetName(GetType(ePPFileFormats), ePPFileFormats.pptm)
                m_eType = ePPFileFormats.pptm
                m_PPTContentType = "application/vnd.ms-powerpoint.presentation.macroEnabled.main+xml"
            Case [Enum].GetName(GetType(ePPFileFormats), ePPFileFormats.potx)
                m_eType = ePPFileFormats.potx
                m_PPTContentType = "application/vnd.openxmlformats-officedocument.presentationml.template.main+xml"
            Case [Enum].GetName(GetType(ePPFileFormats), ePPFileFormats.potm)
                m_eType = ePPFileFormats.potm
                m_PPTContentType = "application/vnd.ms-powerpoint.template.macroEnabled.main+xml"
        End Select
    End Sub

    ''' <summary>
    ''' The order of steps matters. Each AdjustPartXML call has to come after the relationship whose
    ''' id it writes: presentation to slide, presentation to master, and master to layout. Only the
    ''' slide resource changes with the version; the theme, layout and master always come from the
    ''' 2007 resources. Any exception, including one from a missing content type, makes the method
    ''' return False.
    ''' </summary>
    Private Function _Generate() As Boolean
        Try
            ' FileShare.None keeps other processes out of the file while it is written; leaving
            ' the Using block disposes the package, which closes the file.
            Using pptPackage As Package = Package.Open(m_FullPath, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
                Dim ppt_part As PackagePart = CreateBasicPart(My.Resources.pp_PresentationXML_2007, pptPackage, "ppt/presentation.xml", m_PPTContentType, officeDocumentNamespace)

                ' Lists the parts that each receive a relationship to the next part created.
                Dim rel_parts As PackagePart() = {ppt_part}


                Dim slide As PackagePart
                If m_eVersion = ePPVersions.xl2007 Then
                    slide = CreateExtendedPart(pptPackage, My.Resources.pp_SlideXML_2007, "ppt/slides/slide1.xml", slidePartContentType, slidePartNamespace, rel_parts)
                Else
                    slide = CreateExtendedPart(pptPackage, My.Resources.pp_SlideXML_2010, "ppt/slides/slide1.xml", slidePartContentType, slidePartNamespace, rel_parts)
                End If

                ' The presentation-to-slide relationship now exists, so its id can be copied into
                ' the slide id list.
                AdjustPartXML("//p:sldIdLst/p:sldId/@r:id", ppt_part, slidePartNamespace)

                rel_parts = {ppt_part}
                Dim theme As PackagePart = CreateExtendedPart(pptPackage, My.Resources.pp_ThemeXML_2007, "ppt/theme/theme1.xml", themePartContentType, themePartNamespace, rel_parts)

                ' The layout is related from the slide, so the slide refers to its layout.
                rel_parts = {slide}
                Dim layout As PackagePart = CreateExtendedPart(pptPackage, My.Resources.pp_SlideLayoutXML_2007, "ppt/slideLayouts/slideLayout1.xml", slideLayoutContentType, slidelayoutNamespace, rel_parts)

                ' The master is related from both the presentation and the layout.
                rel_parts = {ppt_part, layout}
                Dim master As PackagePart = CreateExtendedPart(pptPackage, My.Resources.pp_SlideMasterXML_2007, "ppt/slideMasters/slideMaster1.xml", slidemasterContentType, slidemasterNamespace, rel_parts)

                AdjustPartXML("//p:sldMasterIdLst/p:sldMasterId/@r:id", ppt_part, slidemasterNamespace)

                ' The master's links to the theme and the layout must exist before its
                ' sldLayoutIdLst is adjusted, or GetRelationshipsByType would find no layout
                ' relationship.
                AddRelationship(master, theme, themePartNamespace)
                AddRelationship(master, layout, slidelayoutNamespace)
                AdjustPartXML("//p:sldLayoutIdLst/p:sldLayoutId/@r:id", master, slidelayoutNamespace)


            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Stores the version that _Generate uses to choose the slide resource.
    ''' </summary>
    Public Sub New(ByVal eVersion As PowerPoint.ePPVersions)
        m_eVersion = eVersion
    End Sub

    ''' <summary>
    ''' Leaves m_eVersion at its default, xl2007.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Public members"

    ''' <summary>
    ''' Create a Microsoft PowerPoint Document for office 2007/2010.
    ''' </summary>
    ''' <param name="FullPath">The complete path to the file including the file name and extension.</param>
    Public Function GeneratePresentation(ByVal FullPath As String) As Boolean
        m_FullPath = FullPath
        ' The extension is passed without its dot, so "deck.pptm" gives "pptm". The match ignores
        ' case, so "PPTX" gives pptx. Any other extension matches no case, so m_eType and
        ' m_PPTContentType keep their previous values, and on a fresh instance the content type is
        ' Nothing.
        _StoreContentType(Path.GetExtension(FullPath).Replace(".", ""))
        Return _Generate()
    End Function

    ''' <summary>
    ''' Create a Microsoft PowerPoint Document for office 2007/2010.
    ''' </summary>
    ''' <param name="FilePath">The path to the file including ending slash.</param>
    ''' <param name="FileName">The filename including the file extension.</param>
    Public Function GeneratePresentation(ByVal FilePath As String, ByVal FileName As String) As Boolean
        ' Path.Combine adds a separator when FilePath has none, and returns FileName unchanged
        ' when FileName is rooted.
        Return GeneratePresentation(Path.Combine(FilePath, FileName))
    End Function

    ''' <summary>
    ''' Retypes /ppt/presentation.xml of an open package for the extension of NewName. The package
    ''' is flushed, not closed: the caller closes it. False when the package has no presentation
    ''' part or the extension is unknown (the old part is then already deleted and the package
    ''' damaged).
    ''' </summary>
    Public Function SaveAs(ByVal pkg As Package, ByVal NewName As String) As Boolean
        Try
            Dim u As New Uri("/ppt/presentation.xml", UriKind.Relative)
            ' The part is read before the extension is parsed, so a package without
            ' presentation.xml fails before m_PPTContentType changes.
            Dim xmlDoc As XmlDocument = _ReadPresentationContent(pkg)
            _StoreContentType(Path.GetExtension(NewName).Replace(".", ""))
            ' The slides, master and theme keep their relationship ids, which presentation.xml
            ' refers to.
            MainPart.Retype(pkg, u, m_PPTContentType, xmlDoc)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
