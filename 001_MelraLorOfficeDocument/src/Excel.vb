Option Explicit On
Option Strict On

''' <summary>
''' Builds new Excel packages from XML templates stored as resources, picking the main content type
''' from the file extension. It can also retype the main part of a package that is already open.
''' </summary>
Public Class Excel

#Region "Types and Enumerators"
    Private m_WorkbookContentType As String

    Private m_eVersion As eXLVersion

    Private Const relationSchema_2006 As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
    Private Const spreadsheetml As String = "application/vnd.openxmlformats-officedocument.spreadsheetml."

    Public Enum eXLVersion
        xlVersion2007
        xlVersion2010
    End Enum

    Public Enum eXLFileFormat
        xlsx
        xlsm
        xltx
        xltm
        xlam
    End Enum

#Region " Dialogs declarations "
    ''' <summary>
    ''' Provides the save and open file dialogs for Excel files.
    ''' </summary>
    Public Class Dialogs
        ''' <summary>
        ''' Returns a save file dialog that shows only the filter of the given format.
        ''' </summary>
        Public Function SaveDialog(ByVal Filter As eXLFileFormat) As SaveFileDialog
            Return _SaveDialog("Save As Microsoft Excel File", _Filters()(Filter))
        End Function

        ''' <summary>
        ''' Returns a save file dialog with the filters of every format.
        ''' </summary>
        Public Function SaveDialog() As SaveFileDialog
            Return _SaveDialog("Save As Microsoft Excel File", String.Join("|", _Filters()))
        End Function

        ''' <summary>
        ''' Returns the dialog that names a new workbook; any version other than xlVersion2007 is
        ''' titled 2010.
        ''' </summary>
        Public Function CreateDialog(ByVal eVersion As eXLVersion) As SaveFileDialog
            Return _SaveDialog(String.Format("Create a Microsoft Excel {0} File", If(eVersion = eXLVersion.xlVersion2007, "2007", "2010")), String.Join("|", _Filters()))
        End Function

        ''' <summary>
        ''' Returns an open file dialog object.
        ''' </summary>
        Public Function OpenDialog() As OpenFileDialog
            Dim dlg As New OpenFileDialog()
            With dlg
                .Title = My.Resources.idsOpenDocumentDialogTitle
                ' The all-documents entry comes first, so it is the default choice.
                .Filter = My.Resources.idsFilterExcelAllDocuments & "|" & String.Join("|", _Filters())
                .FilterIndex = 0
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .RestoreDirectory = True
                .AddExtension = True
                .AutoUpgradeEnabled = True
            End With
            Return dlg
        End Function

        ''' <summary>
        ''' The "description|pattern" filter of each format, in the order of eXLFileFormat.
        ''' </summary>
        Private Function _Filters() As String()
            Return New String() {My.Resources.idsFilterExcelXlsxDocuments, My.Resources.idsFilterExcelXlsmDocuments, My.Resources.idsFilterExcelXltxDocuments, My.Resources.idsFilterExcelXltmDocuments, My.Resources.idsFilterExcelXlamDocuments}
        End Function

        Private Function _SaveDialog(ByVal title As String, ByVal filter As String) As SaveFileDialog
            Dim dlg As New SaveFileDialog()
            With dlg
                .Title = title
                .AutoUpgradeEnabled = True
                .AddExtension = True
                .Filter = filter
                .FilterIndex = 0
            End With
            Return dlg
        End Function
    End Class

#End Region
#End Region

#Region "Properties"
    ''' <summary>
    ''' This returns the version given to the constructor, or xlVersion2007 when none was given.
    ''' </summary>
    Public ReadOnly Property WorkbookVersion() As eXLVersion
        Get
            Return m_eVersion
        End Get
    End Property
#End Region

#Region "Private members"
    Private Sub _StoreContentType(ByVal strExt As String)
        ' Matches the enum names in lower case, so "XLSM" gives xlsm; any other extension leaves the
        ' content type as it was, Nothing on a fresh instance.
        Select Case strExt.ToLower()
            Case eXLFileFormat.xlsx.ToString()
                m_WorkbookContentType = spreadsheetml & "sheet.main+xml"
            Case eXLFileFormat.xlsm.ToString()
                m_WorkbookContentType = "application/vnd.ms-excel.sheet.macroEnabled.main+xml"
            Case eXLFileFormat.xltx.ToString()
                m_WorkbookContentType = spreadsheetml & "template.main+xml"
            Case eXLFileFormat.xltm.ToString()
                m_WorkbookContentType = "application/vnd.ms-excel.template.macroEnabled.main+xml"
            Case eXLFileFormat.xlam.ToString()
                m_WorkbookContentType = "application/vnd.ms-excel.addin.macroEnabled.main+xml"
        End Select
    End Sub

    Private Function _WritePart(ByVal pkg As Package, ByVal u As Uri, ByVal contentType As String, ByVal xml As String) As PackagePart
        ' A Nothing contentType makes CreatePart throw (under Mono, flushing the package).
        Dim part As PackagePart = pkg.CreatePart(u, contentType)
        Using sw As New StreamWriter(part.GetStream(FileMode.Create, FileAccess.Write))
            sw.Write(xml)
        End Using
        Return part
    End Function

    ''' <summary>
    ''' Writes xml into the new part /xl/name and relates it from the workbook part under id.
    ''' </summary>
    Private Sub _AddPart(ByVal pkg As Package, ByVal wb As PackagePart, ByVal name As String, ByVal contentType As String, ByVal relType As String, ByVal id As String, ByVal xml As String)
        _WritePart(pkg, New Uri("/xl/" & name, UriKind.Relative), contentType, xml)
        ' The target resolves against /xl/, the folder of workbook.xml.
        wb.CreateRelationship(New Uri(name, UriKind.Relative), TargetMode.Internal, relationSchema_2006 & relType, id)
    End Sub

    Private Function _Generate(ByVal FullPath As String) As Boolean
        Try
            Dim is2007 As Boolean = (m_eVersion = eXLVersion.xlVersion2007)
            ' FileMode.Create overwrites any existing file at FullPath.
            Using pkg As Package = Package.Open(FullPath, FileMode.Create, FileAccess.ReadWrite)
                Dim wb As PackagePart = _WritePart(pkg, New Uri("/xl/workbook.xml", UriKind.Relative), m_WorkbookContentType, If(is2007, My.Resources.xl_WorkbookXML_2007, My.Resources.xl_WorkbookXML_2010))
                pkg.CreateRelationship(wb.Uri, TargetMode.Internal, relationSchema_2006 & "officeDocument", "rId1")
                ' "rId1" is the r:id of Sheet1 in workbook.xml.
                _AddPart(pkg, wb, "worksheets/sheet1.xml", spreadsheetml & "worksheet+xml", "worksheet", "rId1", If(is2007, My.Resources.xl_SheetXML_2007, My.Resources.xl_SheetXML_2010))
                _AddPart(pkg, wb, "styles.xml", spreadsheetml & "styles+xml", "styles", "rId2", If(is2007, My.Resources.xl_StylesXML_2007, My.Resources.xl_StylesXML_2010))
                _AddPart(pkg, wb, "sharedStrings.xml", spreadsheetml & "sharedStrings+xml", "sharedStrings", "rId3", My.Resources.xl_SharedStringsXML_2007)
                ' Only the 2010 version gets a theme; its styles refer to the theme's colours.
                If Not is2007 Then
                    _AddPart(pkg, wb, "theme/theme1.xml", "application/vnd.openxmlformats-officedocument.theme+xml", "theme", "rId4", My.Resources.xl_ThemeXML_2010)
                End If
            End Using
            Return True
        Catch ex As Exception
            ' Any exception becomes False, and the caller gets no detail about the failure.
            Return False
        End Try
    End Function
#End Region

#Region "Constructors"
    Public Sub New(ByVal eVersion As eXLVersion)
        m_eVersion = eVersion
    End Sub

    Public Sub New()
    End Sub
#End Region

#Region "Public members"
    ''' <summary>
    ''' Create a Microsoft Excel workbook for office 2007/2010.
    ''' </summary>
    ''' <param name="FullPath">The complete path to the file including the file name and extension.</param>
    Public Function GenerateWorkbook(ByVal FullPath As String) As Boolean
        _StoreContentType(Path.GetExtension(FullPath).Replace(".", ""))
        Return _Generate(FullPath)
    End Function

    ''' <summary>
    ''' Create a Microsoft Excel workbook for office 2007/2010.
    ''' </summary>
    ''' <param name="FilePath">The path to the file.</param>
    ''' <param name="FileName">The filename including the file extension.</param>
    Public Function GenerateWorkbook(ByVal FilePath As String, ByVal FileName As String) As Boolean
        Return GenerateWorkbook(Path.Combine(FilePath, FileName))
    End Function

    ''' <summary>
    ''' Retypes /xl/workbook.xml of an open package for the extension of NewName. The package is
    ''' flushed, not closed: the caller closes it. False when the package has no workbook part or
    ''' the extension is unknown (the old part is then already deleted and the package damaged).
    ''' </summary>
    Public Function SaveAs(ByVal pkg As Package, ByVal NewName As String) As Boolean
        Try
            Dim u As New Uri("/xl/workbook.xml", UriKind.Relative)
            Dim xmlDoc As New XmlDocument
            Using s As Stream = pkg.GetPart(u).GetStream(FileMode.Open, FileAccess.Read)
                xmlDoc.Load(s)
            End Using
            _StoreContentType(Path.GetExtension(NewName).Replace(".", ""))
            MainPart.Retype(pkg, u, m_WorkbookContentType, xmlDoc)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class
