''' <summary>
'''   Termine utilisé dans tout l'application globalement
''' </summary>
Module modGlobal

#Region "Types"
    ''' <summary>
    '''   3 types de documents pris en charge
    ''' </summary>
    ''' <remarks>Valeur correspondent aux valeurs allant de 0 à 2</remarks>
    Friend Enum DocumentTypes
        Excel
        Word
        PowerPoint
    End Enum

    Friend Enum XMLParts
        None
        QAT12
        RibbonX12
        RibbonX14
        LastEntry
    End Enum

    Friend Enum ImageSizes
        Small
        Large
    End Enum

    Friend Enum ImageTypes
        CustomUI
        Media
    End Enum

#End Region

#Region "Fonctions"
    Friend Function _IsValidImage(ByVal fileName As String)
        Try
            ' Disposed at once, so the file is not left open.
            System.Drawing.Image.FromFile(fileName).Dispose()
            Return True
        Catch ex As OutOfMemoryException
            ' Image.FromFile reports an unreadable or unsupported image format this way; a missing
            ' file raises FileNotFoundException, which is not caught here.
            Return False
        End Try

    End Function

    Friend Function _IsValidDocument(ByVal fileName As String) As Boolean
        Dim sExt As String = System.IO.Path.GetExtension(fileName).Replace(".", "").ToLower()

        ' Only the prefix is checked, in lower case: "docx", "xlsm", "potx" and "DOCX" pass. A
        ' file with no extension fails every test.
        If sExt.StartsWith("xl") Or sExt.StartsWith("do") Or _
        sExt.StartsWith("pp") Or sExt.StartsWith("po") Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Module
