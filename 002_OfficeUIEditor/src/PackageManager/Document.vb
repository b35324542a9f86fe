Namespace PackageManager

    ''' <summary>
    ''' One Office document opened for editing. The package is read into memory, so every change
    ''' stays there until Save writes the whole package back to the file.
    ''' </summary>
    Public Class Document
        Implements IDisposable

        ' Package-level relationship types that point to the custom UI parts.
        Private Const RELSHIP_QAT12 As String = _
          "http://schemas.microsoft.com/office/2006/relationships/ui/userCustomization"
        Private Const RELSHIP_RIBBONX12 As String = _
          "http://schemas.microsoft.com/office/2006/relationships/ui/extensibility"
        Private Const RELSHIP_RIBBONX14 As String = _
          "http://schemas.microsoft.com/office/2007/relationships/ui/extensibility"

        Private m_FileName As String
        Private m_IsReadOnly As Boolean
        Private m_Stream As IO.MemoryStream
        Private m_Package As IO.Packaging.Package

        ''' <summary>
        ''' True when the package holds changes that Save has not yet written to the file.
        ''' </summary>
        Public Property IsDirty As Boolean

        ''' <summary>
        ''' True when the file did not exist when the document was opened.
        ''' </summary>
        Public Property isNew As Boolean

        ''' <summary>
        ''' Opens the package at path, or starts an empty package when no file exists there yet.
        ''' </summary>
        ''' <param name="path">Full path of the Office document.</param>
        Public Sub New(ByVal path As String)
            m_FileName = path
            m_Stream = New IO.MemoryStream()

            If IO.File.Exists(path) Then
                Dim bytes() As Byte = IO.File.ReadAllBytes(path)
                m_Stream.Write(bytes, 0, bytes.Length)
                m_Stream.Position = 0

                ' The read-only attribute is read as well, since an administrator may still open
                ' such a file for writing.
                m_IsReadOnly = (IO.File.GetAttributes(path) And IO.FileAttributes.ReadOnly) <> 0
                Try
                    IO.File.Open(path, IO.FileMode.Open, IO.FileAccess.ReadWrite).Close()
                Catch ex As UnauthorizedAccessException
                    m_IsReadOnly = True
                Catch ex As IO.IOException
                    m_IsReadOnly = True
                End Try

                ' The copy in memory stays writable even for a read-only file, so that Save As
                ' can still take the editor's text along.
                m_Package = IO.Packaging.Package.Open(m_Stream, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            Else
                isNew = True
                m_Package = IO.Packaging.Package.Open(m_Stream, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            End If
        End Sub

        ''' <summary>
        ''' Full path of the document's file.
        ''' </summary>
        Public ReadOnly Property FileName() As String
            Get
                Return m_FileName
            End Get
        End Property

        ''' <summary>
        ''' True when the file cannot be written.
        ''' </summary>
        Public ReadOnly Property IsReadOnly() As Boolean
            Get
                Return m_IsReadOnly
            End Get
        End Property

        ''' <summary>
        ''' The package in memory.
        ''' </summary>
        Public ReadOnly Property Package() As IO.Packaging.Package
            Get
                Return m_Package
            End Get
        End Property

        ''' <summary>
        ''' Image access at the document level (FromDocument).
        ''' </summary>
        Public ReadOnly Property Images() As Images
            Get
                Return New Images(Me)
            End Get
        End Property

        ''' <summary>
        ''' The custom UI parts present in the package.
        ''' </summary>
        Public ReadOnly Property Parts() As List(Of Part)
            Get
                Dim list As New List(Of Part)
                For partType As Part.CustomUIParts = PackageManager.Part.CustomUIParts.QAT12 To PackageManager.Part.CustomUIParts.RibbonX14
                    Dim p As Part = GetPart(partType)
                    If p IsNot Nothing Then list.Add(p)
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Kind of document, read from the file extension (xl…, do…, pp… or po…).
        ''' </summary>
        Friend Function DocumentType() As DocumentTypes
            Return _DocumentType(m_FileName)
        End Function

        ''' <summary>
        ''' Gets a custom UI part through the package relationship of its type.
        ''' </summary>
        ''' <returns>The part, or Nothing when the package holds none of that type.</returns>
        Public Function GetPart(ByVal partType As Part.CustomUIParts) As Part
            For Each rel As IO.Packaging.PackageRelationship In m_Package.GetRelationshipsByType(_RelationshipType(partType))
                Dim target As Uri = IO.Packaging.PackUriHelper.ResolvePartUri(rel.SourceUri, rel.TargetUri)
                If m_Package.PartExists(target) Then
                    Return New Part(Me, m_Package.GetPart(target), partType, rel.Id)
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' True when the package holds a custom UI part of this type.
        ''' </summary>
        Public Function Part(ByVal partType As Part.CustomUIParts) As Boolean
            Return GetPart(partType) IsNot Nothing
        End Function

        ''' <summary>
        ''' The ribbon parts present in the package, the ones the explorer lists and the editor
        ''' opens.
        ''' </summary>
        Friend Function getCustomUIParts() As List(Of XMLParts)
            Dim list As New List(Of XMLParts)
            For Each p As Part In Parts
                If p.PartType <> PackageManager.Part.CustomUIParts.QAT12 Then list.Add(CType(p.PartType, XMLParts))
            Next
            Return list
        End Function

        ''' <summary>
        ''' Adds an empty custom UI part and its package relationship, and marks the document dirty.
        ''' </summary>
        ''' <returns>False when the package already holds a part of this type.</returns>
        Public Function CreatePart(ByVal partType As Part.CustomUIParts) As Boolean
            If Part(partType) Then Return False

            Dim target As New Uri(_PartUri(partType), UriKind.Relative)
            ' Opened once with Create: under Mono a part made again where one was deleted reads the
            ' deleted part's content until then.
            m_Package.CreatePart(target, "application/xml").GetStream(IO.FileMode.Create).Dispose()
            m_Package.CreateRelationship(target, IO.Packaging.TargetMode.Internal, _RelationshipType(partType))
            IsDirty = True
            Return True
        End Function

        ''' <summary>
        ''' Removes a custom UI part and its relationship from the package.
        ''' </summary>
        Public Sub RemovePart(ByVal partType As Part.CustomUIParts)
            Dim p As Part = GetPart(partType)
            If p Is Nothing Then Return
            p.Remove()
            IsDirty = True
        End Sub

        ''' <summary>
        ''' Writes text into a custom UI part and marks the document dirty.
        ''' </summary>
        ''' <returns>False when the package holds no part of this type.</returns>
        Public Function SavePart(ByVal partType As Part.CustomUIParts, ByVal text As String) As Boolean
            Dim p As Part = GetPart(partType)
            If p Is Nothing Then Return False
            p.Save(text)
            IsDirty = True
            Return True
        End Function

        ''' <summary>
        ''' Writes the package to its file.
        ''' </summary>
        Public Sub Save()
            m_Package.Flush()
            IO.File.WriteAllBytes(m_FileName, m_Stream.ToArray())
            IsDirty = False
        End Sub

        ''' <summary>
        ''' Writes the package to path, with the main part retyped for the format that the
        ''' extension of path names. The document itself stays on its own file.
        ''' </summary>
        ''' <param name="path">Full path of the new file.</param>
        Public Sub SaveAs(ByVal path As String)
            m_Package.Flush()
            IO.File.WriteAllBytes(path, m_Stream.ToArray())

            Using pkg As IO.Packaging.Package = IO.Packaging.Package.Open(path, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                Select Case _DocumentType(path)
                    Case DocumentTypes.Excel
                        Call New MelraLor.Office.Document.Excel().SaveAs(pkg, path)
                    Case DocumentTypes.Word
                        Call New MelraLor.Office.Document.Word().SaveAs(pkg, path)
                    Case DocumentTypes.PowerPoint
                        Call New MelraLor.Office.Document.PowerPoint().SaveAs(pkg, path)
                End Select
            End Using
        End Sub

        ''' <summary>
        ''' Closes the package in memory; the file is left as the last Save wrote it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_Package.Close()
            m_Stream.Dispose()
        End Sub

        Private Shared Function _DocumentType(ByVal fileName As String) As DocumentTypes
            Dim extension As String = IO.Path.GetExtension(fileName).ToLower()
            If extension.StartsWith(".xl") Then Return DocumentTypes.Excel
            If extension.StartsWith(".do") Then Return DocumentTypes.Word
            Return DocumentTypes.PowerPoint
        End Function

        Private Shared Function _RelationshipType(ByVal partType As Part.CustomUIParts) As String
            Select Case partType
                Case PackageManager.Part.CustomUIParts.QAT12 : Return RELSHIP_QAT12
                Case PackageManager.Part.CustomUIParts.RibbonX12 : Return RELSHIP_RIBBONX12
                Case PackageManager.Part.CustomUIParts.RibbonX14 : Return RELSHIP_RIBBONX14
                Case Else : Return Nothing
            End Select
        End Function

        Private Shared Function _PartUri(ByVal partType As Part.CustomUIParts) As String
            Select Case partType
                Case PackageManager.Part.CustomUIParts.QAT12 : Return "/userCustomization/customUI.xml"
                Case PackageManager.Part.CustomUIParts.RibbonX12 : Return "/customUI/customUI.xml"
                Case Else : Return "/customUI/customUI14.xml"
            End Select
        End Function

    End Class

End Namespace
