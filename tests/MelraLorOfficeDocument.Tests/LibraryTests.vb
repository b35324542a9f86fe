''' <summary>
''' The library's jobs J1-J5: new packages, SaveAs and the dialogs, and the extension rule they rest on.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' Version 0 is 2007 and 1 is 2010 in each class's version enum.
    ''' </summary>
    Private Shared Function Make(ext As String, version As Integer, file As String) As Boolean
        ' Dispatches on the lower-cased first letter, so "DOCM" reaches Word just as "docm" does.
        ' "d" covers the doc family, "p" the ppt family, and any other letter falls to Excel. The
        ' integer is cast straight to each class's version enum. Word and PowerPoint are given the
        ' folder and the file name separately, while Excel is given the whole path.
        Select Case Char.ToLower(ext(0))
            Case "d"c : Return New Word(CType(version, Word.eWDVersions)).GenerateDocument(Path.GetDirectoryName(file), Path.GetFileName(file))
            Case "p"c : Return New PowerPoint(CType(version, PowerPoint.ePPVersions)).GeneratePresentation(Path.GetDirectoryName(file), Path.GetFileName(file))
            Case Else : Return New Excel(CType(version, Excel.eXLVersion)).GenerateWorkbook(file)
        End Select
    End Function

    ''' <summary>
    ''' SaveAs of the class that makes files of extension ext.
    ''' </summary>
    Private Shared Function SaveAs(pkg As Package, ext As String, newName As String) As Boolean
        ' Matches the first letter exactly as given, with no lower-casing; every caller in this
        ' class passes a lower-case source extension. The classes are built without a version
        ' because the package is already open. The class chosen is the one that made the file,
        ' while newName carries the target extension.
        Select Case ext(0)
            Case "d"c : Return New Word().SaveAs(pkg, newName)
            Case "p"c : Return New PowerPoint().SaveAs(pkg, newName)
            Case Else : Return New Excel().SaveAs(pkg, newName)
        End Select
    End Function

    ''' <summary>
    ''' Builds a fresh temp path from a GUID in "N" format (32 hex digits, no hyphens), so no two
    ''' theory cases share a file. It asserts that generation succeeded before any caller tries to
    ''' open the file.
    ''' </summary>
    Private Shared Function NewFile(ext As String, version As Integer) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & ext)
        Assert.True(Make(ext, version, file))
        Return file
    End Function

    ''' <summary>
    ''' The part the package's officeDocument relationship leads to, checked to have content type ct if given.
    ''' Every relationship of every part must lead to an existing part.
    ''' </summary>
    Private Shared Function MainPart(pkg As Package, Optional ct As String = Nothing) As PackagePart
        ' First pass: the relationships of every part must resolve, relative to that part's URI,
        ' to a part that exists. The target URI is the assertion message, so a dangling link is
        ' named. Relationship parts cannot carry relationships of their own, so they are filtered
        ' out.
        For Each p As PackagePart In pkg.GetParts().Where(Function(x) Not PackUriHelper.IsRelationshipPartUri(x.Uri))
            For Each r As PackageRelationship In p.GetRelationships()
                Assert.True(pkg.PartExists(PackUriHelper.ResolvePartUri(p.Uri, r.TargetUri)), r.TargetUri.ToString())
            Next
        Next
        ' Single() fails the test unless the package has exactly one officeDocument relationship.
        ' A package-level target resolves against the root "/", so a relative target such as
        ' "xl/workbook.xml" becomes "/xl/workbook.xml".
        Dim rel As PackageRelationship = pkg.GetRelationshipsByType("http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument").Single()
        Dim main As PackagePart = pkg.GetPart(PackUriHelper.ResolvePartUri(New Uri("/", UriKind.Relative), rel.TargetUri))
        ' The content-type check is skipped when ct is Nothing. J4 relies on this to read the
        ' relationships before SaveAs retypes the part.
        If ct IsNot Nothing Then Assert.Equal(ct, main.ContentType)
        Return main
    End Function

    ''' <summary>
    ''' Takes an absolute part name such as "/ppt/presentation.xml". GetPart throws when the part is
    ''' missing, which fails the calling test.
    ''' </summary>
    Private Shared Function Xml(pkg As Package, part As String) As XmlDocument
        Dim doc As New XmlDocument
        Using s As Stream = pkg.GetPart(New Uri(part, UriKind.Relative)).GetStream(FileMode.Open, FileAccess.Read)
            doc.Load(s)
        End Using
        Return doc
    End Function

    ''' <summary>
    ''' The r:id attributes in the part's XML, each checked to be one of the part's relationship ids.
    ''' </summary>
    Private Shared Function RIds(pkg As Package, part As String) As List(Of String)
        Dim ids As New List(Of String)
        ' The XPath matches attributes on any element, by namespace rather than prefix, so r:id,
        ' r:embed and any other prefix are all caught. Each value must name a relationship of this
        ' same part, and repeats are kept in the list. J2 counts the distinct values, while the
        ' slide master count includes repeats.
        For Each a As XmlAttribute In Xml(pkg, part).SelectNodes("//@*[namespace-uri()='http://schemas.openxmlformats.org/officeDocument/2006/relationships']")
            Assert.True(pkg.GetPart(New Uri(part, UriKind.Relative)).RelationshipExists(a.Value), a.Value)
            ids.Add(a.Value)
        Next
        Return ids
    End Function

    <Theory>
    <InlineData("docx", "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml")>
    <InlineData("docm", "application/vnd.ms-word.document.macroEnabled.main+xml")>
    <InlineData("dotx", "application/vnd.openxmlformats-officedocument.wordprocessingml.template.main+xml")>
    <InlineData("dotm", "application/vnd.ms-word.template.macroEnabledTemplate.main+xml")>
    <InlineData("DOCM", "application/vnd.ms-word.document.macroEnabled.main+xml")>
    Public Sub J1_GenerateDocument_MainPartByExtension_2010AddsStylesAndSettings(ext As String, ct As String)
        ' Generates the file once as 2007 (0) and once as 2010 (1). In the 2007 file the main
        ' document part has no relationships at all; in the 2010 file it has four, and
        ' stylesWithEffects.xml exists only in that version. The DOCM row shows that case does not
        ' change the content type.
        For v As Integer = 0 To 1
            Using pkg As Package = Package.Open(NewFile(ext, v), FileMode.Open, FileAccess.Read)
                Assert.Equal(If(v = 0, 0, 4), MainPart(pkg, ct).GetRelationships().Count())
                Assert.Equal(v = 1, pkg.PartExists(New Uri("/word/stylesWithEffects.xml", UriKind.Relative)))
            End Using
        Next
    End Sub

    <Theory>
    <InlineData("pptx", "application/vnd.openxmlformats-officedocument.presentationml.presentation.main+xml")>
    <InlineData("pptm", "application/vnd.ms-powerpoint.presentation.macroEnabled.main+xml")>
    <InlineData("potx", "application/vnd.openxmlformats-officedocument.presentationml.template.main+xml")>
    <InlineData("potm", "application/vnd.ms-powerpoint.template.macroEnabled.main+xml")>
    Public Sub J2_GeneratePresentation_IdsMatchRelationships_SlideByVersion(ext As String, ct As String)
        For v As Integer = 0 To 1
            Using pkg As Package = Package.Open(NewFile(ext, v), FileMode.Open, FileAccess.Read)
                ' The presentation part has three relationships in both versions.
                Assert.Equal(3, MainPart(pkg, ct).GetRelationships().Count())
                ' sldMasterId and sldId in the presentation, sldLayoutId in the master.
                Assert.Equal(2, RIds(pkg, "/ppt/presentation.xml").Distinct().Count())
                Assert.Equal(1, RIds(pkg, "/ppt/slideMasters/slideMaster1.xml").Count)
                ' XmlDocument exposes namespace declarations as attributes, so this checks that
                ' the slide root declares the p14 prefix only in the 2010 file.
                Assert.Equal(v = 1, Xml(pkg, "/ppt/slides/slide1.xml").DocumentElement.HasAttribute("xmlns:p14"))
            End Using
        Next
    End Sub

    <Theory>
    <InlineData("xlsx", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml")>
    <InlineData("xlsm", "application/vnd.ms-excel.sheet.macroEnabled.main+xml")>
    <InlineData("xltx", "application/vnd.openxmlformats-officedocument.spreadsheetml.template.main+xml")>
    <InlineData("xltm", "application/vnd.ms-excel.template.macroEnabled.main+xml")>
    <InlineData("xlam", "application/vnd.ms-excel.addin.macroEnabled.main+xml")>
    Public Sub J3_GenerateWorkbook_SheetIdMatches_2010AddsTheme(ext As String, ct As String)
        For v As Integer = 0 To 1
            Using pkg As Package = Package.Open(NewFile(ext, v), FileMode.Open, FileAccess.Read)
                Dim main As PackagePart = MainPart(pkg, ct)
                ' Version 1 adds one relationship: three for 2007, four for 2010. workbook.xml
                ' must hold exactly one r-namespace attribute, and the relationship it names must
                ' be of a type ending in "/worksheet".
                Assert.Equal(3 + v, main.GetRelationships().Count())
                Assert.EndsWith("/worksheet", main.GetRelationship(RIds(pkg, "/xl/workbook.xml").Single()).RelationshipType)
                Assert.Equal(v = 1, pkg.PartExists(New Uri("/xl/theme/theme1.xml", UriKind.Relative)))
            End Using
        Next
    End Sub

    <Theory>
    <InlineData("docx", "dotm", "application/vnd.ms-word.template.macroEnabledTemplate.main+xml")>
    <InlineData("pptx", "potm", "application/vnd.ms-powerpoint.template.macroEnabled.main+xml")>
    <InlineData("xlsx", "xlam", "application/vnd.ms-excel.addin.macroEnabled.main+xml")>
    Public Sub J4_SaveAs_RetypesMainPart_KeepsItsRelationships(ext As String, newExt As String, ct As String)
        ' The file is made as a 2010 file. Each relationship is captured as id concatenated with
        ' target, before SaveAs, and compared as an ordered array afterwards. Disposing the
        ' ReadWrite package writes the change to disk, so the second, read-only Open sees the new
        ' content type with the same links.
        Dim file As String = NewFile(ext, 1)
        Dim rels As String()
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.ReadWrite)
            rels = MainPart(pkg).GetRelationships().Select(Function(r) r.Id & r.TargetUri.ToString()).ToArray()
            Assert.True(SaveAs(pkg, ext, "new." & newExt))
        End Using
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            Assert.Equal(rels, MainPart(pkg, ct).GetRelationships().Select(Function(r) r.Id & r.TargetUri.ToString()).ToArray())
        End Using
    End Sub

    Private Shared Function Entries(dlg As Windows.Forms.FileDialog) As Integer
        ' A Filter is a run of description|pattern pairs, so half the pipe-separated pieces is the
        ' entry count. For example, "A|*.a|B|*.b" splits into 4 pieces, and 4 \ 2 = 2 entries.
        Return dlg.Filter.Split("|"c).Length \ 2
    End Function

    <Fact>
    Public Sub J5_Dialogs_GiveOneFilterPerFormat_AllDocumentsFirstWhenOpening()
        Dim wd As New Word.Dialogs, pp As New PowerPoint.Dialogs, xl As New Excel.Dialogs
        ' A save dialog for one given format offers exactly that format. Both the plain save
        ' dialog and the create dialog offer one entry per format: 4 for Word and PowerPoint, 5
        ' for Excel. The open dialog has one more entry.
        Assert.Equal(New Integer() {1, 4, 4, 5}, {Entries(wd.SaveDialog(Word.eWDFileFormats.dotm)), Entries(wd.SaveDialog()), Entries(wd.CreateDialog(0)), Entries(wd.OpenDialog())})
        Assert.Equal(New Integer() {1, 4, 4, 5}, {Entries(pp.SaveDialog(PowerPoint.ePPFileFormats.potm)), Entries(pp.SaveDialog()), Entries(pp.CreateDialog(0)), Entries(pp.OpenDialog())})
        Assert.Equal(New Integer() {1, 5, 5, 6}, {Entries(xl.SaveDialog(Excel.eXLFileFormat.xlam)), Entries(xl.SaveDialog()), Entries(xl.CreateDialog(Excel.eXLVersion.xlVersion2010)), Entries(xl.OpenDialog())})
        ' The single xlam entry's pattern is exactly "*.xlam". Piece 1 is the pattern of the open
        ' dialog's first entry, so that first entry also covers add-ins.
        Assert.EndsWith("|*.xlam", xl.SaveDialog(Excel.eXLFileFormat.xlam).Filter)
        Assert.Contains("*.xlam", xl.OpenDialog().Filter.Split("|"c)(1))
    End Sub

    ''' <summary>
    ''' An unknown extension leaves the main content type unset, so generating fails, leaving the
    ''' file free, and so does SaveAs (after deleting the main part; under Mono the package then
    ''' holds a part with no content type and cannot be flushed, so it is not closed here).
    ''' </summary>
    <Theory>
    <InlineData("doc", "docx")>
    <InlineData("ppt", "pptx")>
    <InlineData("xls", "xlsx")>
    Public Sub Rule_UnknownExtension_IsRefused(ext As String, goodExt As String)
        ' "doc", "ppt" and "xls" still reach the right class by their first letter, but generation
        ' must fail. Opening the file with FileShare.None then succeeds only if no handle to it
        ' was left open.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & ext)
        Assert.False(Make(ext, 1, file))
        IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
        Assert.False(SaveAs(Package.Open(NewFile(goodExt, 1), FileMode.Open, FileAccess.ReadWrite), goodExt, "new." & ext))
    End Sub

End Class
