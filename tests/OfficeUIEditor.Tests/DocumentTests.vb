''' <summary>
''' The document package as the explorer, the editor and Save / Save As use it (J10, J11, J13,
''' J14, J18, J19).
''' </summary>
Public Class DocumentTests

    ''' <summary>
    ''' Relationship types used to find a RibbonX12 part and its images at any location.
    ''' </summary>
    Friend Const RibbonX12Type As String = "http://schemas.microsoft.com/office/2006/relationships/ui/extensibility"
    Friend Const ImageType As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/image"
    ''' <summary>
    ''' The smallest customUI part; each test writes it and compares what is read back as text.
    ''' </summary>
    Private Const Ribbon As String = "<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui""/>"

    ''' <summary>
    ''' A new 2010 file of this extension made by the library, as File > New does.
    ''' </summary>
    Friend Shared Function NewFile(ext As String) As String
        ' Always makes a 2010 file, using the single-path overloads of Word and PowerPoint.
        ' Dispatch is on the lower-cased first letter.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & ext)
        Select Case Char.ToLower(ext(0))
            Case "d"c : Assert.True(New Word(CType(1, Word.eWDVersions)).GenerateDocument(file))
            Case "p"c : Assert.True(New PowerPoint(CType(1, PowerPoint.ePPVersions)).GeneratePresentation(file))
            Case Else : Assert.True(New Excel(Excel.eXLVersion.xlVersion2010).GenerateWorkbook(file))
        End Select
        Return file
    End Function

    Private Shared Function MainContentType(doc As Document) As String
        ' For a package-level relationship the SourceUri is the root, so the main part's name
        ' resolves from it.
        Dim rel As PackageRelationship = doc.Package.GetRelationshipsByType("http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument").Single()
        Return doc.Package.GetPart(PackUriHelper.ResolvePartUri(rel.SourceUri, rel.TargetUri)).ContentType
    End Function

    <Fact>
    Public Sub J11_J13_CreatePartsSaveReopen_ExistingRefused_UnsavedChangesDiscarded_Remove()
        ' Sequence: create both parts, with a second create of RibbonX12 refused; save with
        ' content in RibbonX14 only; reopen with edits that are never saved; then remove RibbonX12
        ' for good and check the raw package. The raw check shows that RibbonX12 lives at
        ' /customUI/customUI.xml.
        Dim file As String = NewFile("xlsm")
        Using doc As New Document(file)
            Assert.True(doc.CreatePart(Part.CustomUIParts.RibbonX12))
            Assert.True(doc.CreatePart(Part.CustomUIParts.RibbonX14))
            Assert.False(doc.CreatePart(Part.CustomUIParts.RibbonX12))
            Assert.True(doc.IsDirty)
            Assert.True(doc.SavePart(Part.CustomUIParts.RibbonX14, Ribbon))
            doc.Save()
            Assert.False(doc.IsDirty)
        End Using
        Using doc As New Document(file)
            Assert.Equal("RibbonX12 RibbonX14", String.Join(" ", doc.getCustomUIParts()))
            Assert.Equal(Ribbon, doc.GetPart(Part.CustomUIParts.RibbonX14).ReadCustomUI())
            ' Closed without Save, as after "No" at the save prompt.
            doc.SavePart(Part.CustomUIParts.RibbonX14, "<changed/>")
            ' Neither this edit nor this removal is saved, so after the next reopen the content is
            ' unchanged and RibbonX12 must be removed again.
            doc.RemovePart(Part.CustomUIParts.RibbonX12)
        End Using
        Using doc As New Document(file)
            Assert.Equal(Ribbon, doc.GetPart(Part.CustomUIParts.RibbonX14).ReadCustomUI())
            doc.RemovePart(Part.CustomUIParts.RibbonX12)
            Assert.False(doc.Part(Part.CustomUIParts.RibbonX12))
            doc.Save()
        End Using
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            Assert.Empty(pkg.GetRelationshipsByType(RibbonX12Type))
            Assert.False(pkg.PartExists(New Uri("/customUI/customUI.xml", UriKind.Relative)))
        End Using
    End Sub

    <Fact>
    Public Sub J10_J12_PartPlacedElsewhere_FoundByItsRelationship_WithItsImages()
        ' Places a customUI part at a path the Document does not create itself, with package
        ' relationship "rCustom". Its image relationship is relative to the part, so
        ' "images/pic.png" resolves to /ribbon/images/pic.png. Document must find both through
        ' relationship types alone.
        Dim file As String = NewFile("docm")
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.ReadWrite)
            Dim p As PackagePart = pkg.CreatePart(New Uri("/ribbon/custom.xml", UriKind.Relative), "application/xml")
            Using w As New StreamWriter(p.GetStream(FileMode.Create, FileAccess.Write))
                w.Write(Ribbon)
            End Using
            pkg.CreateRelationship(p.Uri, TargetMode.Internal, RibbonX12Type, "rCustom")
            Dim img As PackagePart = pkg.CreatePart(New Uri("/ribbon/images/pic.png", UriKind.Relative), "image/png")
            Using s As Stream = img.GetStream(FileMode.Create, FileAccess.Write)
                Call New Bitmap(16, 16).Save(s, Imaging.ImageFormat.Png)
            End Using
            p.CreateRelationship(New Uri("images/pic.png", UriKind.Relative), TargetMode.Internal, ImageType, "pic")
        End Using
        Using doc As New Document(file)
            Assert.Equal("RibbonX12", String.Join(" ", doc.getCustomUIParts()))
            Assert.Equal(Ribbon, doc.GetPart(Part.CustomUIParts.RibbonX12).ReadCustomUI())
            Assert.Equal("pic", doc.GetPart(Part.CustomUIParts.RibbonX12).GetImages().Single().RelationshipID)
            ' Removing the part drops it from Parts and also deletes its package relationship by
            ' id.
            doc.RemovePart(Part.CustomUIParts.RibbonX12)
            Assert.Empty(doc.Parts)
            Assert.False(doc.Package.RelationshipExists("rCustom"))
        End Using
    End Sub

    <Theory>
    <InlineData("docx", "docm", "application/vnd.ms-word.document.macroEnabled.main+xml")>
    <InlineData("pptx", "pptm", "application/vnd.ms-powerpoint.presentation.macroEnabled.main+xml")>
    <InlineData("xlsx", "xlsm", "application/vnd.ms-excel.sheet.macroEnabled.main+xml")>
    Public Sub J14_SaveAs_RetypesMainPart_KeepsCustomUI_LeavesOldFile(ext As String, newExt As String, ct As String)
        ' Saves under the macro-enabled extension beside the original. The new file's main part is
        ' retyped and keeps the customUI part, while the original, never saved, still has no
        ' customUI part.
        Dim file As String = NewFile(ext)
        Dim saved As String = Path.ChangeExtension(file, newExt)
        Using doc As New Document(file)
            doc.CreatePart(Part.CustomUIParts.RibbonX14)
            doc.SavePart(Part.CustomUIParts.RibbonX14, Ribbon)
            doc.SaveAs(saved)
        End Using
        Using doc As New Document(saved)
            Assert.Equal(ct, MainContentType(doc))
            Assert.Equal(Ribbon, doc.GetPart(Part.CustomUIParts.RibbonX14).ReadCustomUI())
        End Using
        Using doc As New Document(file)
            Assert.Empty(doc.Parts)
        End Using
    End Sub

    <Fact>
    Public Sub J18_J19_Images_AddToDocumentAndPart_Rename_Export_Remove()
        ' A private temp folder holds both the source PNG and the exported copy.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim png As String = Path.Combine(dir, "logo.png")
        Call New Bitmap(16, 16).Save(png, Imaging.ImageFormat.Png)
        Dim file As String = NewFile("pptm")
        Using doc As New Document(file)
            doc.CreatePart(Part.CustomUIParts.RibbonX12)
            ' As the editor's "add from the file system": the document first, then the part.
            Assert.True(doc.Images.FromDocument.AddImage(png))
            Assert.True(New Images(doc, Part.CustomUIParts.RibbonX12).FromPart.AddImage(png))
            ' After reopening, the part's image carries the renamed id "logo2", while the
            ' document's own list reports the image as "logo.png", which is the name ExportImage
            ' takes.
            Assert.True(doc.Images.FromDocument.RenameImage("logo", "logo2"))
            doc.Save()
        End Using
        Using doc As New Document(file)
            Assert.Equal("logo2", doc.GetPart(Part.CustomUIParts.RibbonX12).GetImages().Single().RelationshipID)
            Assert.Equal("logo.png", doc.Images.FromDocument.GetImportedImages().Single().RelationshipID)
            Dim exported As String = Path.Combine(dir, "out.png")
            Assert.True(doc.Images.FromDocument.ExportImage("logo.png", exported))
            Using img As Image = Image.FromFile(exported)
                Assert.Equal(16, img.Width)
            End Using
            ' RemoveImage takes the image's part name and empties both the part's image list and
            ' the document's.
            Assert.True(doc.Images.FromDocument.RemoveImage("/customUI/images/logo.png"))
            Assert.Empty(doc.GetPart(Part.CustomUIParts.RibbonX12).GetImages())
            Assert.Empty(doc.Images.FromDocument.GetImportedImages())
        End Using
        ' Office writes both relationships relative to their sources: renamed, the package's
        ' still leads to the image.
        file = ExplorerTests.OfficeFile()
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.ReadWrite)
            ' A package-level relationship with a root-relative target, added so that a rename of
            ' a relationship from the root can be checked as well.
            pkg.CreateRelationship(New Uri("customUI/images/smile.png", UriKind.Relative), TargetMode.Internal, ImageType, "smile")
        End Using
        Using doc As New Document(file)
            Assert.True(doc.Images.FromDocument.RenameImage("smile", "smile2"))
            Dim rel As PackageRelationship = doc.Package.GetRelationship("smile2")
            Assert.Equal("/customUI/images/smile.png", PackUriHelper.ResolvePartUri(rel.SourceUri, rel.TargetUri).OriginalString)
        End Using
    End Sub

    <Fact>
    Public Sub J8_FileThatCannotBeWritten_OpensReadOnly()
        ' A read-only file attribute alone makes Document open read-only. Restoring Normal makes
        ' the next open writable again.
        Dim file As String = NewFile("docx")
        IO.File.SetAttributes(file, FileAttributes.ReadOnly)
        Using doc As New Document(file)
            Assert.True(doc.IsReadOnly)
        End Using
        IO.File.SetAttributes(file, FileAttributes.Normal)
        Using doc As New Document(file)
            Assert.False(doc.IsReadOnly)
        End Using
    End Sub

End Class
