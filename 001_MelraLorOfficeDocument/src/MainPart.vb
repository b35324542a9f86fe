Option Explicit On
Option Strict On

''' <summary>
''' The Save As step that Word, PowerPoint and Excel share: the main part of an open package is
''' given the content type of the new format.
''' </summary>
Friend Module MainPart

    ''' <summary>
    ''' Creates the part at u again with contentType, the content xml and the part's relationships
    ''' under their ids (the main part's XML refers to them), then flushes the package; the caller
    ''' closes it. A part's content type cannot be changed in place, and DeletePart also drops the
    ''' part's relationships (Mono keeps their part, unusable, unless it is deleted first). A
    ''' Nothing contentType throws after the old part is deleted.
    ''' </summary>
    Friend Sub Retype(ByVal pkg As Package, ByVal u As Uri, ByVal contentType As String, ByVal xml As XmlDocument)
        Dim rels As New List(Of PackageRelationship)(pkg.GetPart(u).GetRelationships())
        pkg.DeletePart(PackUriHelper.GetRelationshipPartUri(u))
        pkg.DeletePart(u)

        Dim part As PackagePart = pkg.CreatePart(u, contentType)
        For Each r As PackageRelationship In rels
            part.CreateRelationship(r.TargetUri, r.TargetMode, r.RelationshipType, r.Id)
        Next
        Using sw As New StreamWriter(part.GetStream(FileMode.Create, FileAccess.Write))
            xml.Save(sw)
        End Using
        pkg.Flush()
    End Sub

End Module
