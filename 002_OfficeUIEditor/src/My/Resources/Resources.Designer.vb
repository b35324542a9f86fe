Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("OfficeUIEditor.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property NCname() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NCname", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property XSDElement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XSDElement", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property XSDGlobalAttribute() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XSDGlobalAttribute", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property application_view_tile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("application_view_tile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_redo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_redo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_undo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_undo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property breakpoint_rounded_blue_inverted() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("breakpoint_rounded_blue_inverted", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property category() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("category", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property commentout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("commentout", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property disk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disk", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_export() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_export", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_import() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_import", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_info", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("folder", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmDocumentImages_DeleteMsg1() As String
            Get
                Return ResourceManager.GetString("frmDocumentImages_DeleteMsg1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmDocumentImages_DeleteMsg2() As String
            Get
                Return ResourceManager.GetString("frmDocumentImages_DeleteMsg2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmDocumentImages_Header_Extension() As String
            Get
                Return ResourceManager.GetString("frmDocumentImages_Header_Extension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmDocumentImages_Header_Name() As String
            Get
                Return ResourceManager.GetString("frmDocumentImages_Header_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmDocumentImages_Header_Size() As String
            Get
                Return ResourceManager.GetString("frmDocumentImages_Header_Size", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property hbox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hbox", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property idsAskForSaveChanges() As String
            Get
                Return ResourceManager.GetString("idsAskForSaveChanges", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsCustomUINamespace() As String
            Get
                Return ResourceManager.GetString("idsCustomUINamespace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsEmptyExtension() As String
            Get
                Return ResourceManager.GetString("idsEmptyExtension", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFileNotFound() As String
            Get
                Return ResourceManager.GetString("idsFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterAllFiles() As String
            Get
                Return ResourceManager.GetString("idsFilterAllFiles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterAllOfficeDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterAllOfficeDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImageBmp() As String
            Get
                Return ResourceManager.GetString("idsFilterImageBmp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImageGif() As String
            Get
                Return ResourceManager.GetString("idsFilterImageGif", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImageIco() As String
            Get
                Return ResourceManager.GetString("idsFilterImageIco", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImageJpeg() As String
            Get
                Return ResourceManager.GetString("idsFilterImageJpeg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImagePng() As String
            Get
                Return ResourceManager.GetString("idsFilterImagePng", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImageWmf() As String
            Get
                Return ResourceManager.GetString("idsFilterImageWmf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterImagesAllSupported() As String
            Get
                Return ResourceManager.GetString("idsFilterImagesAllSupported", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPPTDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPPTDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsIDAssignedToPart() As String
            Get
                Return ResourceManager.GetString("idsIDAssignedToPart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsImagesExportDialogTitle() As String
            Get
                Return ResourceManager.GetString("idsImagesExportDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsInsertImagesDialogTitle() As String
            Get
                Return ResourceManager.GetString("idsInsertImagesDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsInvalidXmL() As String
            Get
                Return ResourceManager.GetString("idsInvalidXmL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsNoCallback() As String
            Get
                Return ResourceManager.GetString("idsNoCallback", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsNoDocumentID() As String
            Get
                Return ResourceManager.GetString("idsNoDocumentID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsOpenDocumentDialogTitle() As String
            Get
                Return ResourceManager.GetString("idsOpenDocumentDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsReadOnly() As String
            Get
                Return ResourceManager.GetString("idsReadOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsRemovePartFromPackage() As String
            Get
                Return ResourceManager.GetString("idsRemovePartFromPackage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsUnknownNamespace() As String
            Get
                Return ResourceManager.GetString("idsUnknownNamespace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsValidXml() As String
            Get
                Return ResourceManager.GetString("idsValidXml", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property marker_red_round() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("marker_red_round", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property monitor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("monitor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_code() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_code", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_copy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_copy", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_find", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white_excel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_excel", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white_excel_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_excel_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property page_white_powerpoint() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_powerpoint", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white_powerpoint_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_powerpoint_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property page_white_word() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_word", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white_word_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("page_white_word_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property paste_plain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paste_plain", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property picture() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property picture_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property picture_delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_delete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property picture_go() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_go", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property setting_tools() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("setting_tools", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tab", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tabbar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tabbar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property text_horizontalrule() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_horizontalrule", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property text_replace() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_replace", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property toolbox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("toolbox", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property uncomment1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("uncomment1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property update() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("update", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property validate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("validate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_in() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zoom_in", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_out() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zoom_out", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
