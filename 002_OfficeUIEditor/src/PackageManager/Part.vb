Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Packaging
Imports System.Windows.Forms

Namespace PackageManager
    ''' <summary>
    ''' Wraps one custom UI package part together with the package-level relationship id that points
    ''' to it.
    ''' </summary>
    Public Class Part
        Public Enum CustomUIParts
            ''' <summary>
            ''' None is 0, the value of an unset field. LastEntry comes after the real part types 1
            ''' to 3.
            ''' </summary>
            None = 0
            QAT12 = 1
            RibbonX12 = 2
            RibbonX14 = 3
            LastEntry = 4
        End Enum

        ''' <summary>
        ''' Name of the part
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property Name() As String
            Get
                Return m_name
            End Get
        End Property
        Private m_relationshipID, m_name As String

        ''' <summary>
        '''     Gets the ZIP package part behind this part.
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ZipPart() As PackagePart
            Get
                Return m_part
            End Get
        End Property
        Private m_part As PackagePart

        Private m_partType As CustomUIParts
        Public ReadOnly Property PartType() As CustomUIParts
            Get
                Return m_partType
            End Get
        End Property

        Private m_Doc As Document

        Public Sub New(ByVal Document As Document, _
                       ByVal part As PackagePart, _
                       ByVal partType As CustomUIParts, _
                       ByVal relationshipID As String)

            m_Doc = Document
            m_part = part
            m_partType = partType
            m_relationshipID = relationshipID
            ' Name is the last segment of the part URI, so "/customUI/custom.xml" gives
            ' "custom.xml".
            m_name = Path.GetFileName(m_part.Uri.ToString())

        End Sub

        ''' <summary>
        ''' Serializes text already in memory to disk and at the same
        ''' time saves it to the Part.
        ''' </summary>
        ''' <param name="strText"></param>
        ''' <remarks></remarks>
        Public Sub Save(ByVal strText As String)
            ' FileMode.Create replaces the whole content of the part, so shorter text leaves
            ' nothing of the old text behind. StreamWriter writes UTF-8 by default.
            Using writer As StreamWriter = _
              New StreamWriter(m_part.GetStream(FileMode.Create, FileAccess.Write))
                writer.Write(strText)
                writer.Flush()
                writer.Close()
            End Using
        End Sub

        ''' <summary>
        ''' Removes the relationship to this part and deletes it from the 
        ''' document package.
        ''' </summary>
        ''' <remarks>Not intended to be used directly as methods within the 
        ''' document class automate this process.</remarks>
        Public Sub Remove()
            ' The relationship goes first, then the part's own relationship part (Mono's
            ' DeletePart leaves it behind), then the part. The stored id must belong to a
            ' package-level relationship, not one on another part.
            m_part.Package.DeleteRelationship(m_relationshipID)
            Dim rels As Uri = PackUriHelper.GetRelationshipPartUri(m_part.Uri)
            If m_part.Package.PartExists(rels) Then m_part.Package.DeletePart(rels)
            m_part.Package.DeletePart(m_part.Uri)
        End Sub

        ''' <summary>
        ''' Serializes part to memory.
        ''' </summary>
        ''' <returns>Represents the specified part</returns>
        ''' <remarks>This method only ever accesses the part directly, it does NOT 
        ''' serialize the text to disk.</remarks>
        Public Function ReadCustomUI() As String
            ' StreamReader reads UTF-8 unless a byte order mark names another encoding.
            Using reader As StreamReader = _
              New StreamReader(m_part.GetStream(FileMode.Open, FileAccess.Read))

                If reader Is Nothing Then
                    Return Nothing
                End If
                Return reader.ReadToEnd()
            End Using
        End Function

#Region "Images"
        ''' <summary>
        ''' Adds an image to the part.
        ''' </summary>
        ''' <param name="FileName">Full path to the image</param>
        ''' <returns>True if successful, false otherwise</returns>
        ''' <remarks>This function creates a relationship between the document and the
        ''' part based on the file name minus the extension</remarks>
        Public Function AddImage(ByVal FileName As String) As Boolean
            ' Each image call builds a new Images bound to this part type, so no state carries
            ' from one call to the next.
            Dim images As New PackageManager.Images(m_Doc, m_partType)
            Return images.FromPart.AddImage(FileName)
        End Function

        ''' <summary>
        ''' Gets an image from the part.
        ''' </summary>
        ''' <param name="ImageName">Relationship id associated with the image</param>
        ''' <returns>An image object.</returns>
        ''' <remarks></remarks>
        Public Function GetImage(ByVal ImageName As Object) As Image
            Dim images As New PackageManager.Images(m_Doc, m_partType)
            Return images.FromPart.GetImage(CStr(ImageName))
        End Function

        ''' <summary>
        ''' Gets all images in the part.
        ''' </summary>
        ''' <returns>An array of image objects.</returns>
        Friend Function GetImages() As List(Of PackageManager.Images.ImageContainer)
            Dim images As New PackageManager.Images(m_Doc, m_partType)
            Return images.FromPart.GetImages
        End Function

        ''' <summary>
        ''' Removes an image from the part.
        ''' </summary>
        ''' <param name="ImageName">Relationship id associated with the image</param>
        ''' <returns>True if successful, false otherwise</returns>
        Public Function RemoveImage(ByVal ImageName As String) As Boolean
            Dim images As New PackageManager.Images(m_Doc, m_partType)
            Return images.FromPart.RemoveImage(ImageName)
        End Function

        ''' <summary>
        ''' Exports an image to disk.
        ''' </summary>
        ''' <param name="ImageName">Full path in zip</param>
        ''' <param name="FileName">Full path on hard drive</param>
        Public Sub ExportImage(ByVal ImageName As String, _
                               ByVal FileName As String)
            Dim images As New PackageManager.Images(m_Doc, m_partType)
            ' The lookup goes through the document-level export. That export matches the file name
            ' inside customUI, not a relationship id.
            images.FromDocument.ExportImage(ImageName, FileName)
        End Sub

#End Region
    End Class
End Namespace
