Imports System
Imports System.Collections.Generic
Imports System.Xml
Imports System.IO
Imports System.IO.Packaging

Namespace PackageManager

    ''' <summary>
    ''' Reads and changes the pictures of one document package. An image can hang off a custom UI
    ''' part through a relationship of type IMAGE_SCHEMA, or sit in the package as a part with an
    ''' image content type. Paths containing "customUI" count as imported artwork and all others as
    ''' media.
    ''' </summary>
    Public Class Images

        ' ## IMAGE_SCHEMA
        ' Relationship type for images
        Private Const IMAGE_SCHEMA As String = _
          "http://schemas.openxmlformats.org/officeDocument/2006/relationships/image"

        Private m_Doc As Document
        Private m_PartType As PackageManager.Part.CustomUIParts
        Public FromDocument As DocumentManager
        Public FromPart As PartManager

        Enum ImageSizes
            Small
            Large
        End Enum

        ''' <summary>
        '''     Constructor
        ''' </summary>
        ''' <param name="Document">document object</param>
        Public Sub New(ByVal Document As Document)
            m_Doc = Document
            ' FromDocument is always set. FromPart is set only by the constructor that takes a
            ' part type, so with this constructor alone it stays Nothing.
            FromDocument = New DocumentManager(m_Doc)
        End Sub

        ''' <summary>
        ''' Constructor when access is required to images in only one part of
        ''' the document.
        ''' </summary>
        ''' <param name="Document">Document object</param>
        ''' <param name="partType">part to open</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Document As Document, ByVal PartType As PackageManager.Part.CustomUIParts)
            Me.New(Document)
            m_PartType = PartType
            ' FromPart works on the single part that Document.GetPart returns for this type.
            FromPart = New PartManager(Document, m_PartType)
        End Sub


#Region "Manager Classes"
        ''' <summary>
        ''' Manages access to images in a custom UI part
        ''' </summary>
        ''' <remarks></remarks>
        Public Class PartManager

            Private m_Doc As Document
            Private m_Part As Part
            Private m_PartType As Part.CustomUIParts
            Private m_imageSize As ImageSizes

            Public Sub New(ByVal Document As Document, _
                           ByVal PartType As Part.CustomUIParts)
                m_Doc = Document
                m_PartType = PartType
                m_Part = m_Doc.GetPart(m_PartType)
            End Sub

            Public Sub New(ByVal Document As Document, _
                           ByVal PartType As Part.CustomUIParts, _
                           ByVal imgSize As ImageSizes)
                Me.New(Document, PartType)
                m_imageSize = imgSize
            End Sub

            ''' <summary>
            ''' Fetches an image from a part.
            ''' </summary>
            ''' <param name="ImageName">id of image to extract.</param>
            ''' <returns>An image object.</returns>
            ''' <remarks>Note that no checks are made to see if the requested 
            ''' image exists.
            ''' </remarks>
            Public Function GetImage(ByVal ImageName As String) As Image
                ' GetRelationship throws when no relationship has this id, so a missing image
                ' surfaces as an exception rather than Nothing.
                Dim relMediaID As PackageRelationship = _
                    m_Part.ZipPart.GetRelationship(ImageName)
                ' Relationship targets are relative to their source part, so they are resolved to
                ' an absolute part URI. For example "images/logo.png" from
                ' "/customUI/customUI.xml" gives "/customUI/images/logo.png".
                Dim target As Uri = PackUriHelper.ResolvePartUri( _
                                    relMediaID.SourceUri, _
                                    relMediaID.TargetUri)
                Dim media As PackagePart = m_Part.ZipPart.Package.GetPart(target)
                Dim imageToLoad As Stream = media.GetStream(FileMode.Open, _
                                                            FileAccess.Read)
                Return Image.FromStream(imageToLoad)
            End Function

            ''' <summary>
            ''' Retrieves all images from the specified part.
            ''' </summary>
            ''' <returns>An array of objects containing image and supplementary information.</returns>
            ''' <remarks></remarks>
            Friend Function GetImages() As List(Of ImageContainer)
                Dim imageCollection As New List(Of ImageContainer)

                For Each relMediaID As PackageRelationship In _
                  m_Part.ZipPart.GetRelationshipsByType(IMAGE_SCHEMA)
                    Dim imagePartUri As Uri = PackUriHelper.ResolvePartUri( _
                        relMediaID.SourceUri, relMediaID.TargetUri)

                    ' Relationships whose target part is missing from the package are skipped, so
                    ' GetPart never fails on them.
                    If (m_Doc.Package.PartExists(imagePartUri)) Then
                        Dim imageToAdd As Stream = m_Doc.Package.GetPart( _
                            imagePartUri).GetStream(FileMode.Open, _
                                                    FileAccess.Read)
                        Dim imgElement As Image = Image.FromStream(imageToAdd)

                        ' MSO will only handle two picture formats - JPG and
                        ' PNG - use this to confirm the asset is indeed an image
                        If imgElement.GetType().Name = "Bitmap" Then
                            ' FromStream yields a Bitmap for raster formats and a Metafile for WMF
                            ' or EMF, so metafiles never reach this list.
                            Dim img As New ImageContainer
                            img.Image = imgElement
                            img.RelationshipID = relMediaID.Id
                            img.FullPath = imagePartUri.OriginalString
                            ' The extension is stored without its dot, so
                            ' "/customUI/images/logo.png" gives "png".
                            img.Extension = Path.GetExtension(imagePartUri.OriginalString).Replace(".", "")

                            ' The test is a case-sensitive substring match on the whole path, so
                            ' "customUI" in any folder or file name marks the image as CustomUI.
                            If imagePartUri.OriginalString.Contains("customUI") Then
                                img.ImageType = ImageTypes.CustomUI
                            Else
                                img.ImageType = ImageTypes.Media
                            End If
                            imageCollection.Add(img)
                        Else
                            ' A metafile is not listed, so it and its stream are released.
                            imgElement.Dispose()
                            imageToAdd.Close()
                        End If
                    End If
                Next relMediaID

                Return imageCollection
            End Function

            ''' <summary>
            '''     Adds an image into the Office document.
            ''' </summary>
            ''' <param name="fileName">Path to the image file.</param>
            ''' <returns>True if the image was successfully added to the document.</returns>
            ''' <remarks>
            '''     Office UI Editor makes a distinction between custom artwork that
            '''     is added to the "customUI/images" folder within an Office Open XML
            '''     document and artwork that is embedded in the document and pointed 
            '''     to using an "Image" relationship.  This method is used to denote 
            '''     the former and should be used to attach a button face or replacement
            '''     UI icon to a document.
            ''' </remarks>
            Public Function AddImage(ByVal FileName As String) As Boolean
                Dim targetFile As Uri = New Uri("/customUI/images/" & Path.GetFileName(FileName), _
                                                UriKind.Relative)
                Dim ID As String = Path.GetFileNameWithoutExtension(FileName)

                If Not m_Doc.Package.PartExists(targetFile) Then
                    Throw New Exception(My.Resources.Resources.idsNoDocumentID)
                End If

                'Does this relationship ID already exist?
                If m_Part.ZipPart.RelationshipExists(ID) = True Then
                    ' A duplicate id is reported to the user and returns False without touching
                    ' the part.
                    MsgBox(My.Resources.Resources.idsIDAssignedToPart, MsgBoxStyle.Exclamation, "")
                    Return False
                End If

                Dim newRelationship As PackageRelationship = _
                    m_Part.ZipPart.CreateRelationship(targetFile, TargetMode.Internal, _
                    IMAGE_SCHEMA, ID)

                If newRelationship Is Nothing Then Return False
                Return True
            End Function

            ''' <summary>
            '''     Deletes the specified image from the document and it's 
            '''     corresponding relationship.
            ''' </summary>
            ''' <param name="ImageName">Image name to be deleted</param>
            ''' <returns>True if successful, false otherwise.</returns>
            ''' <remarks></remarks>
            Public Function RemoveImage(ByVal ImageName As String) As Boolean
                If ImageName Is Nothing Then
                    Throw New ArgumentNullException("ImageName")
                End If

                ' Only the relationship is removed and the image part stays in the package.
                ' DocumentManager.RemoveImage deletes the part after this returns True.
                If m_Part.ZipPart.RelationshipExists(ImageName) Then
                    m_Part.ZipPart.DeleteRelationship(ImageName)
                    Return True
                End If

                Return False
            End Function

            ''' <summary>
            '''     Saves an image from the document to disk.
            ''' </summary>
            ''' <param name="FileName">Path to save location.</param>
            ''' <remarks></remarks>
            Public Sub ExportImage(ByVal ImageName As String, ByVal FileName As String)

                ' Looping through relationships of type Image to find the right one
                For Each relMediaID As PackageRelationship In _
                m_Part.ZipPart.GetRelationshipsByType(IMAGE_SCHEMA)
                    ' Matching is exact, case-sensitive equality on the relationship id. When
                    ' nothing matches, the sub returns without writing a file.
                    If relMediaID.Id = ImageName Then
                        Dim target As Uri = PackUriHelper.ResolvePartUri( _
                            relMediaID.SourceUri, relMediaID.TargetUri)
                        Dim media As PackagePart = m_Doc.Package.GetPart(target)
                        Dim imageToLoad As Stream = media.GetStream( _
                            FileMode.Open, FileAccess.Read)
                        Dim imgElement As Image = Image.FromStream(imageToLoad)

                        ' Save with only a path keeps the image's own format rather than following
                        ' the extension of FileName. PNG is used when no encoder exists for that
                        ' format.
                        imgElement.Save(FileName)
                        imgElement.Dispose()

                        'to release any locks
                        imageToLoad.Close()
                        imageToLoad.Dispose()
                        imgElement.Dispose()

                        Return
                    End If
                Next relMediaID
            End Sub
        End Class

        ''' <summary>
        ''' Class to manage interaction with images at the package level.
        ''' </summary>
        ''' <remarks>This class should be used when access to the images at the package 
        ''' (document) level is required.</remarks>
        Public Class DocumentManager

            Private m_Doc As Document
            Private m_imageSize As ImageSizes

            ''' <summary>
            ''' Constructor.
            ''' </summary>
            ''' <param name="Document"></param>
            ''' <remarks></remarks>
            Public Sub New(ByVal Document As Document)
                m_Doc = Document
            End Sub

            Public Sub New(ByVal Document As Document, _
                           ByVal imgSize As ImageSizes)
                Me.New(Document)
                m_imageSize = imgSize
            End Sub

            ''' <summary>
            ''' Gets a collection of images for use in the Custom UI editor image tab.
            ''' </summary>
            '''   <returns>list of available custom UI images in the package</returns>
            '''   <remarks></remarks>
            Friend Function GetCustomUIImages() As List(Of ImageContainer)
                Dim imageCollection As New List(Of ImageContainer)
                ' Every custom UI part is walked, so an image linked from two parts is listed
                ' twice, once for each part.
                For Each customUIPart As Part In m_Doc.Parts
                    For Each relMediaID As PackageRelationship In _
                        customUIPart.ZipPart.GetRelationshipsByType(IMAGE_SCHEMA)
                        Dim imagePartUri As Uri = PackUriHelper.ResolvePartUri( _
                            relMediaID.SourceUri, relMediaID.TargetUri)

                        If (m_Doc.Package.PartExists(imagePartUri)) Then
                            Dim imageToAdd As Stream = m_Doc.Package.GetPart( _
                                imagePartUri).GetStream(FileMode.Open, _
                                                        FileAccess.Read)
                            Dim imgElement As Image = Image.FromStream(imageToAdd)

                            ' MSO will only handle two picture formats - JPG and
                            ' PNG - use this to confirm the asset is indeed an image
                            If imgElement.GetType().Name = "Bitmap" Then
                                Dim img As New ImageContainer
                                img.Image = imgElement
                                img.RelationshipID = relMediaID.Id
                                img.FullPath = imagePartUri.OriginalString
                                img.Extension = Path.GetExtension(imagePartUri.OriginalString).Replace(".", "")

                                If imagePartUri.OriginalString.Contains("customUI") Then
                                    img.ImageType = ImageTypes.CustomUI
                                Else
                                    img.ImageType = ImageTypes.Media
                                End If
                                ' The cast goes by number, so XMLParts has to keep the same values
                                ' as CustomUIParts for the tag to name the right part.
                                img.PartType = CType(customUIPart.PartType, XMLParts)
                                imageCollection.Add(img)
                            Else
                                ' A metafile is not listed, so it and its stream are released.
                                imgElement.Dispose()
                                imageToAdd.Close()
                            End If
                        End If
                    Next relMediaID
                Next customUIPart

                Return imageCollection
            End Function

            ''' <summary>
            ''' Retrieves an array of the media images embedded in the
            ''' document.
            ''' </summary>
            ''' <returns>An array of Image objects.</returns>
            ''' <remarks></remarks>
            Friend Function GetMediaImages() As List(Of ImageContainer)
                Dim imageCollection As New List(Of ImageContainer)

                ' Package parts are walked rather than relationships, so images that no
                ' relationship points to are found too. Only parts whose content type contains
                ' "image" count.
                For Each part As Packaging.PackagePart In m_Doc.Package.GetParts()
                    If part.ContentType.Contains("image") Then
                        Dim imgPartUri As Uri = part.Uri

                        If imgPartUri.OriginalString.Contains("customUI") = False Then
                            Dim idParts() As String
                            idParts = Split(part.Uri.OriginalString, "/")
                            Dim imageToAdd As Stream = _
                                m_Doc.Package.GetPart(imgPartUri).GetStream(FileMode.Open, _
                                                                            FileAccess.Read)
                            ' The image is read from a copy of the part that stays open with it,
                            ' since the part's stream is closed below.
                            Dim imageBytes As New MemoryStream()
                            imageToAdd.CopyTo(imageBytes)
                            Dim imgElement As Image = Image.FromStream(imageBytes)
                            If imgElement.GetType().Name = "Metafile" Then
                                ' convert wmf images to bitmaps
                                Dim convertedImage As Image = New Bitmap(imgElement)
                                ' The raster copy is stored instead of the metafile. The part
                                ' listings drop metafiles altogether.
                                Dim img As New ImageContainer
                                img.Image = convertedImage
                                ' RelationshipID holds the last path segment, not a relationship
                                ' id. For example "/media/image1.png" gives "image1.png", and
                                ' ExportMediaImage matches on this same value.
                                img.RelationshipID = CStr(idParts.GetValue(idParts.GetUpperBound(0)))
                                img.FullPath = imgPartUri.OriginalString
                                img.Extension = Path.GetExtension(imgPartUri.OriginalString).Replace(".", "")
                                img.ImageType = ImageTypes.Media
                                imageCollection.Add(img)

                            ElseIf imgElement.GetType().Name = "Bitmap" Then
                                'do anything else to get standard images
                                Dim img As New ImageContainer
                                img.Image = imgElement
                                img.RelationshipID = CStr(idParts.GetValue(idParts.GetUpperBound(0)))
                                img.FullPath = imgPartUri.OriginalString
                                img.Extension = Path.GetExtension(imgPartUri.OriginalString).Replace(".", "")
                                img.ImageType = ImageTypes.Media
                                imageCollection.Add(img)
                            End If

                            imageToAdd.Close()
                            imageToAdd.Dispose()
                        End If
                    End If
                Next

                Return imageCollection
            End Function

            ''' <summary>
            ''' Fetches images which have been imported into the package - stored in the customUI image folder,
            ''' the location used by the FromPart and FromDocument imports.
            ''' </summary>
            ''' <returns>A list of image containers.</returns>
            Friend Function GetImportedImages() As List(Of ImageContainer)
                Dim imageCollection As New List(Of ImageContainer)

                For Each part As Packaging.PackagePart In m_Doc.Package.GetParts()
                    If part.ContentType.Contains("image") Then
                        Dim imgPartUri As Uri = part.Uri
                        ' These images are found by path, not through a part, so PartType is None.
                        If imgPartUri.OriginalString.Contains("customUI") Then
                            Dim idParts() As String
                            idParts = Split(part.Uri.OriginalString, "/")
                            Dim imageToAdd As Stream = _
                                m_Doc.Package.GetPart(imgPartUri).GetStream(FileMode.Open, _
                                                                            FileAccess.Read)
                            ' As for media images, the image keeps a copy of the part as its stream.
                            Dim imageBytes As New MemoryStream()
                            imageToAdd.CopyTo(imageBytes)
                            Dim imgElement As Image = Image.FromStream(imageBytes)

                            If imgElement.GetType().Name = "Bitmap" Then
                                Dim img As New ImageContainer
                                img.Image = imgElement
                                img.RelationshipID = CStr(idParts.GetValue(idParts.GetUpperBound(0)))
                                img.FullPath = imgPartUri.OriginalString
                                img.Extension = Path.GetExtension(imgPartUri.OriginalString).Replace(".", "")
                                img.ImageType = ImageTypes.CustomUI
                                img.PartType = XMLParts.None
                                imageCollection.Add(img)
                            End If

                            imageToAdd.Close()
                            imageToAdd.Dispose()
                        End If
                    End If
                Next

                Return imageCollection
            End Function

            ''' <summary>
            ''' Fetches an image from the package.
            ''' </summary>
            ''' <param name="ImageName">id of image to extract.</param>
            ''' <returns>An image object.</returns>
            ''' <remarks>Note that no checks are made to see if the requested 
            ''' image exists.
            ''' </remarks>
            Public Function GetImage(ByVal ImageName As String) As Image
                If ImageName Is Nothing Then
                    Throw New ArgumentNullException("ImageName")
                End If

                Dim img As Image
                ' Only package-level relationships are searched. An id that exists only on a part
                ' is not found, and GetRelationship throws.
                Dim relMediaID As PackageRelationship = _
                    m_Doc.Package.GetRelationship(ImageName)
                Dim imageToLoad As Stream
                Dim target As Uri = PackUriHelper.ResolvePartUri(relMediaID.SourceUri, _
                                                                 relMediaID.TargetUri)
                imageToLoad = m_Doc.Package.GetPart(target).GetStream( _
                    FileMode.Open, FileAccess.Read)

                ' The image is read from a copy of the part, which it keeps as its stream.
                Dim imageBytes As New MemoryStream()
                imageToLoad.CopyTo(imageBytes)
                img = Image.FromStream(imageBytes)

                ' close the stream to release the part
                imageToLoad.Close()
                imageToLoad.Dispose()

                Return img
            End Function

            ''' <summary>
            ''' Adds an image to the specified document.
            ''' </summary>
            ''' <param name="fileName">Path to the image file.</param>
            ''' <remarks></remarks>
            Public Function AddImage(ByVal FileName As String) As Boolean
                If FileName Is Nothing Then
                    Throw New ArgumentNullException("fileName")
                End If

                ' A null name or a missing file throws before the Try, so these reach the caller
                ' instead of the message box.
                If Not File.Exists(FileName) Then
                    Throw New FileNotFoundException()
                End If
                Try
                    ' FileShare.ReadWrite lets the file be read while another program holds it
                    ' open for writing.
                    Using reader As BinaryReader = New BinaryReader(File.Open(FileName, _
                                                                             FileMode.Open, _
                                                                             FileAccess.Read, _
                                                                             FileShare.ReadWrite))
                        ' Get the media type of the specified kind of media.
                        ' To get the target file, create a part with that media type
                        Dim targetFile As Uri = New Uri("/customUI/images/" & Path.GetFileName(FileName), _
                                                        UriKind.Relative)

                        ' The clash test uses the file name alone. An existing part with that name
                        ' is reported and the method returns False.
                        If m_Doc.Package.PartExists(targetFile) Then
                            MessageBox.Show("The file '" & Path.GetFileName(FileName) & _
                                            "' already exists in the document.", _
                                            My.Application.Info.ProductName, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                            Return False
                        End If

                        ' Add a package reationship to document part and 
                        ' relate it to the media part
                        Dim newRelationship As PackageRelationship = m_Doc.Package.CreateRelationship( _
                            targetFile, TargetMode.Internal, IMAGE_SCHEMA, _
                            Path.GetFileNameWithoutExtension(FileName))

                        If newRelationship Is Nothing Then Return False

                        ' The part URI is resolved from the relationship just made, so
                        ' relationship and part always point at the same place. The content type
                        ' is derived from the file extension.
                        Dim target As PackagePart = m_Doc.Package.CreatePart( _
                            PackUriHelper.ResolvePartUri( _
                                newRelationship.SourceUri, newRelationship.TargetUri), _
                            Images._MapImageContentType(Path.GetExtension(FileName)))

                        Using writer As BinaryWriter = _
                            New BinaryWriter(target.GetStream(FileMode.Create, _
                                                              FileAccess.Write))
                            ' The copy runs in 1024-byte blocks. A 2500-byte file goes across as
                            ' 1024, 1024 and 452 bytes, and a Read that returns 0 ends the loop.
                            Dim readBytes(1023) As Byte
                            Dim bytesRead As Integer = 0

                            While Images._InlineAssignHelper(bytesRead, reader.Read(readBytes, 0, _
                                                                                   readBytes.Length)) > 0
                                writer.Write(readBytes, 0, bytesRead)
                            End While

                            writer.Flush()
                            writer.Close()
                        End Using

                        reader.Close()

                        Return True
                    End Using
                Catch ex As XmlException
                    MsgBox(ex.Message)
                    Return False
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Return False
                End Try
            End Function

            ''' <summary>
            '''     Deletes the specified image from the document and it's 
            '''     corresponding relationship.
            ''' </summary>
            ''' <param name="ImagePath">The image to remove.</param>
            ''' <returns>True if successful, false otherwise.</returns>
            ''' <remarks></remarks>
            Public Function RemoveImage(ByVal ImagePath As String) As Boolean
                If ImagePath Is Nothing Then
                    Throw New ArgumentNullException("ImagePath")
                End If

                Dim success As Boolean = False

                ' # Iterate through the document parts, determine
                ' if the part has the specified relationship
                ' and if it does, remove the corresponding part
                For Each customUIPart As Part In m_Doc.Parts
                    For Each relMediaId As PackageRelationship In _
                      customUIPart.ZipPart.GetRelationshipsByType(IMAGE_SCHEMA)
                        Dim target As Uri = PackUriHelper.ResolvePartUri( _
                          relMediaId.SourceUri, relMediaId.TargetUri)
                        ' ImagePath must equal the resolved part URI exactly, for example
                        ' "/customUI/images/logo.png".
                        If target.OriginalString = ImagePath Then
                            ' Remove the relationship from the part
                            ' and delete the part from the package
                            If customUIPart.RemoveImage(relMediaId.Id) Then
                                ' The part is deleted only once its relationship was removed.
                                m_Doc.Package.DeletePart(target)
                                success = True
                                ' Exit For leaves only this part's loop, so the remaining parts
                                ' are still searched. It also stops enumerating right after a
                                ' relationship was deleted.
                                Exit For
                            End If
                        End If
                    Next relMediaId
                Next customUIPart

                ' Search the top-level part of the Package
                ' and delete any relationships and parts that have
                ' a relationship of type that corresponds to Image
                ' MS Office puts images at this level sometimes
                For Each packageRelationship As PackageRelationship In _
                  m_Doc.Package.GetRelationshipsByType(IMAGE_SCHEMA)
                    Dim target As Uri = PackUriHelper.ResolvePartUri( _
                      packageRelationship.SourceUri, _
                      packageRelationship.TargetUri)
                    If target.OriginalString = ImagePath Then
                        ' At package level the relationship goes first and then the part. Only the
                        ' first match at this level is removed.
                        m_Doc.Package.DeleteRelationship(packageRelationship.Id)
                        m_Doc.Package.DeletePart(target)
                        success = True
                        Exit For
                    End If
                Next packageRelationship

                ' True if a match was removed at either level.
                Return success
            End Function

            ''' <summary>
            '''     Changes the relationship ID of the specified image to 
            '''     point to the new image name.
            ''' </summary>
            ''' <param name="CurrentName">Current name (i.e. PICT12)</param>
            ''' <param name="NewName">New name (i.e. co-op-logo)</param>
            ''' <returns>True for success and otherwise false</returns>
            ''' <remarks></remarks>
            Public Function RenameImage(ByVal CurrentName As String, _
                ByVal NewName As String) As Boolean
                ' See if it's a part specific image first
                For Each customUIPart As Part In m_Doc.Parts
                    ' Parts are searched before the package, and the first part holding
                    ' CurrentName wins. A relationship id cannot be changed in place, so a copy
                    ' under NewName is made and then the old one is deleted.
                    If customUIPart.ZipPart.RelationshipExists(CurrentName) Then
                        ' Get relationship info, create with new name and delete 
                        ' current
                        Dim relMediaID As PackageRelationship = _
                        customUIPart.ZipPart.GetRelationship(CurrentName)

                        ' The copy is made before the delete, so if CreateRelationship throws (for
                        ' example because NewName is taken), CurrentName still exists.
                        customUIPart.ZipPart.CreateRelationship(relMediaID.TargetUri, _
                          relMediaID.TargetMode, relMediaID.RelationshipType, NewName)
                        customUIPart.ZipPart.DeleteRelationship(CurrentName)

                        ' Now update at package level as there 
                        ' may be duplicate references. The package's own relationship is copied,
                        ' since its target is relative to the package root, not to the part.
                        If m_Doc.Package.RelationshipExists(CurrentName) Then
                            relMediaID = m_Doc.Package.GetRelationship(CurrentName)
                            m_Doc.Package.CreateRelationship(relMediaID.TargetUri, _
                              relMediaID.TargetMode, _
                              relMediaID.RelationshipType, NewName)
                            m_Doc.Package.DeleteRelationship(CurrentName)
                        End If
                        Return True
                    End If
                Next customUIPart

                ' Now check the package
                If m_Doc.Package.RelationshipExists(CurrentName) Then
                    Dim relMediaID As PackageRelationship = _
                    m_Doc.Package.GetRelationship(CurrentName)

                    m_Doc.Package.CreateRelationship(relMediaID.TargetUri, _
                      relMediaID.TargetMode, relMediaID.RelationshipType, _
                      NewName)
                    m_Doc.Package.DeleteRelationship(CurrentName)
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            '''     Saves an image stored in the customUI folder of the
            '''     document to disk.
            ''' </summary>
            ''' <param name="ImageName">File name of the image in the package.</param>
            ''' <param name="FileName">Path to save location.</param>
            ''' <returns>True for success and otherwise false</returns>
            ''' <remarks></remarks>
            Public Function ExportImage(ByVal ImageName As String, _
                                        ByVal FileName As String) As Boolean

                For Each part As Packaging.PackagePart In m_Doc.Package.GetParts()
                    If part.ContentType.Contains("image") Then
                        Dim imgPartUri As Uri = part.Uri

                        If imgPartUri.OriginalString.Contains("customUI") Then
                            Dim idParts() As String
                            idParts = Split(part.Uri.OriginalString, "/")

                            ' The match is on the file name inside customUI, such as "logo.png"
                            ' for "/customUI/images/logo.png", not on a relationship id.
                            If idParts.GetValue(idParts.GetUpperBound(0)) = ImageName Then
                                Dim imageToLoad As Stream = _
                                    m_Doc.Package.GetPart(imgPartUri).GetStream(FileMode.Open, _
                                                                                FileAccess.Read)
                                Dim imgElement As Image = Image.FromStream(imageToLoad)
                                imgElement.Save(FileName)
                                imgElement.Dispose()

                                'to release any locks
                                imageToLoad.Close()
                                imageToLoad.Dispose()

                                Return True
                            End If
                        End If
                    End If
                Next
            End Function

            ''' <summary>
            '''     Saves an image from the document to disk.
            ''' </summary>
            ''' <param name="filePath">Path to save location.</param>
            Public Function ExportMediaImage(ByVal id As String, ByVal filePath As String) As Boolean
                For Each part As Packaging.PackagePart In m_Doc.Package.GetParts()
                    If part.ContentType.Contains("image") Then
                        Dim imgPartUri As Uri = part.Uri

                        If imgPartUri.OriginalString.Contains("customUI") = False Then
                            Dim idParts() As String
                            idParts = Split(part.Uri.OriginalString, "/")

                            ' The id is the file name as listed by GetMediaImages, and only parts
                            ' outside customUI are searched.
                            If idParts.GetValue(idParts.GetUpperBound(0)) = id Then
                                Dim imageToLoad As Stream = _
                                    m_Doc.Package.GetPart(imgPartUri).GetStream(FileMode.Open, _
                                                                                FileAccess.Read)
                                Dim imgElement As Image = Image.FromStream(imageToLoad)
                                imgElement.Save(filePath)
                                imgElement.Dispose()

                                'to release any locks
                                imageToLoad.Close()
                                imageToLoad.Dispose()

                                Return True
                            End If
                        End If
                    End If
                Next
            End Function
        End Class

        ''' <summary>
        ''' Provides access to commonly used dialogues for saving
        ''' and opening images.
        ''' </summary>
        ''' <remarks></remarks>
        Public Class Dialogs
            ''' <summary>
            ''' The numbers are the 1-based positions of the filters in the save dialog, Bmp 1 to
            ''' Wmf 6. Jpeg 7 has no entry of its own and is mapped to Jpg.
            ''' </summary>
            Public Enum ImageTypes
                <System.ComponentModel.Description("Bmp")> Bmp = 1
                <System.ComponentModel.Description("Gif")> Gif = 2
                <System.ComponentModel.Description("Ico")> Ico = 3
                <System.ComponentModel.Description("Jpg")> Jpg = 4
                <System.ComponentModel.Description("Png")> Png = 5
                <System.ComponentModel.Description("Wmf")> Wmf = 6
                <System.ComponentModel.Description("Jpeg")> Jpeg = 7
            End Enum


            Private m_InitialDirectory As String
            Private m_DefaultText As String
            Private m_SelectedFilter As String
            Public Property InitialDirectoy() As String
                Get
                    Return m_InitialDirectory
                End Get
                Set(ByVal Value As String)
                    m_InitialDirectory = Value
                End Set
            End Property

            Public Property DefaultText() As String
                Get
                    Return m_DefaultText
                End Get
                Set(ByVal Value As String)
                    m_DefaultText = Value
                End Set
            End Property

            Public Property SelectedFilter() As String
                Get
                    Return m_SelectedFilter
                End Get
                Set(ByVal Value As String)
                    m_SelectedFilter = Value
                End Set
            End Property

            Private Function _CreateSaveDialog() As SaveFileDialog
                Dim dialog As SaveFileDialog = New SaveFileDialog
                With dialog
                    .Title = My.Resources.Resources.idsImagesExportDialogTitle
                    .AddExtension = True
                    .AutoUpgradeEnabled = True

                    ' The order of these filters must follow the ImageTypes values, or
                    ' SaveDialog selects the wrong one.
                    .Filter = My.Resources.Resources.idsFilterImageBmp & "|" & _
                                        My.Resources.Resources.idsFilterImageGif & "|" & _
                                        My.Resources.Resources.idsFilterImageIco & "|" & _
                                        My.Resources.Resources.idsFilterImageJpeg & "|" & _
                                        My.Resources.Resources.idsFilterImagePng & "|" & _
                                        My.Resources.Resources.idsFilterImageWmf


                    .FilterIndex = 1
                    .RestoreDirectory = True
                    .AddExtension = True
                    .AutoUpgradeEnabled = True

                End With
                Return dialog
            End Function

            Public Function SaveDialog() As SaveFileDialog
                Dim dialog As SaveFileDialog = _CreateSaveDialog()
                If InitialDirectoy IsNot Nothing Then
                    dialog.InitialDirectory = InitialDirectoy
                End If
                If DefaultText IsNot Nothing Then
                    dialog.FileName = DefaultText
                End If


                If SelectedFilter IsNot Nothing Then
                    With dialog
                        Dim filterValue As Integer
                        ' SelectedFilter is turned to proper case before parsing, so "PNG" and
                        ' "png" both give Png. A name not in ImageTypes makes Enum.Parse throw
                        ' ArgumentException.
                        filterValue = CInt([Enum].Parse(GetType(ImageTypes), _
                                       StrConv(SelectedFilter, _
                                               VbStrConv.ProperCase)))
                        ' Jpeg (7) lies past the six save filters, so it is sent to Jpg (4), the
                        ' JPEG entry.
                        .FilterIndex = CInt(IIf(filterValue = ImageTypes.Jpeg, _
                                                ImageTypes.Jpg, _
                                                filterValue))
                    End With
                End If
                Return dialog
            End Function

            Private Function _CreateOpenDialog() As OpenFileDialog
                Dim dialog As OpenFileDialog = New OpenFileDialog
                With dialog
                    .Title = My.Resources.Resources.idsInsertImagesDialogTitle
                    ' The open dialog puts the "all supported" filter first, so each format
                    ' sits one place later here than its ImageTypes value.
                    .Filter = My.Resources.Resources.idsFilterImagesAllSupported & "|" & _
                      My.Resources.Resources.idsFilterImageBmp & "|" & _
                      My.Resources.Resources.idsFilterImageGif & "|" & _
                      My.Resources.Resources.idsFilterImageIco & "|" & _
                      My.Resources.Resources.idsFilterImageJpeg & "|" & _
                      My.Resources.Resources.idsFilterImagePng & "|" & _
                      My.Resources.Resources.idsFilterImageWmf

                    .FilterIndex = 0
                    .RestoreDirectory = True
                    ' With Multiselect on, callers read FileNames to get every chosen file.
                    .Multiselect = True
                    .AddExtension = True
                    .AutoUpgradeEnabled = True
                End With
                Return dialog
            End Function

            Public Function OpenDialog() As OpenFileDialog
                Return _CreateOpenDialog()
            End Function

        End Class
#End Region


#Region "Private Functions"
        ''' <summary>
        '''     Maps image extensions to content types.
        ''' </summary>
        ''' <param name="extension">Image file extension.</param>
        ''' <returns>Content type corresponding to file extension.</returns>
        Private Shared Function _MapImageContentType(ByVal extension As String) As String
            Dim extensionToLower As String = extension.ToLower().TrimStart("."c)

            If extension Is Nothing Then Throw New ArgumentNullException("extension")
            If extension.Length = 0 Then Throw New ArgumentException(My.Resources.Resources.idsEmptyExtension)

            ' For example ".JPG" gives "image/jpeg" and ".png" gives "image/png". Any other
            ' extension is appended as it is, so ".ico" gives "image/ico".
            Select Case extensionToLower
                Case "jpg"
                    Return "image/jpeg"
            End Select

            Return "image/" & extensionToLower

        End Function

        ''' <summary>
        ''' VB has no assignment expression. This lets the While condition store and test the result
        ''' of Read at once.
        ''' </summary>
        Private Shared Function _InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
            target = value
            Return value
        End Function
#End Region

        ''' <summary>
        ''' ImageContainer is a Structure. Entries read from the list are copies, so changing a
        ''' field on one does not change the list.
        ''' </summary>
        Friend Structure ImageContainer
            Dim Image As Image
            Dim RelationshipID As String
            Dim FullPath As String
            Dim Extension As String
            Dim ImageType As ImageTypes
            Dim PartType As XMLParts
        End Structure

    End Class

End Namespace
