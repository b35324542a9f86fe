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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MelraLor.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property idsFilterExcelAllDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelAllDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelXlamDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelXlamDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelXlsmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelXlsmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelXlsxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelXlsxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelXltmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelXltmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterExcelXltxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterExcelXltxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPowerPointAllDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPowerPointAllDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPowerPointPotmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPowerPointPotmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPowerPointPotxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPowerPointPotxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPowerPointPptmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPowerPointPptmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterPowerPointPptxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterPowerPointPptxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordAllDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordAllDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordDocmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordDocmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordDocxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordDocxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordDotmDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordDotmDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsFilterWordDotxDocuments() As String
            Get
                Return ResourceManager.GetString("idsFilterWordDotxDocuments", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property idsOpenDocumentDialogTitle() As String
            Get
                Return ResourceManager.GetString("idsOpenDocumentDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_PresentationXML_2007() As String
            Get
                Return ResourceManager.GetString("pp_PresentationXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_SlideLayoutXML_2007() As String
            Get
                Return ResourceManager.GetString("pp_SlideLayoutXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_SlideMasterXML_2007() As String
            Get
                Return ResourceManager.GetString("pp_SlideMasterXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_SlideXML_2007() As String
            Get
                Return ResourceManager.GetString("pp_SlideXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_SlideXML_2010() As String
            Get
                Return ResourceManager.GetString("pp_SlideXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pp_ThemeXML_2007() As String
            Get
                Return ResourceManager.GetString("pp_ThemeXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_DocumentXML_2007() As String
            Get
                Return ResourceManager.GetString("wd_DocumentXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_DocumentXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_DocumentXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_FontTableXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_FontTableXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_SettingsXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_SettingsXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_StylesWithEffectsXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_StylesWithEffectsXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_StylesXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_StylesXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property wd_WebSettingsXML_2010() As String
            Get
                Return ResourceManager.GetString("wd_WebSettingsXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_SharedStringsXML_2007() As String
            Get
                Return ResourceManager.GetString("xl_SharedStringsXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_SheetXML_2007() As String
            Get
                Return ResourceManager.GetString("xl_SheetXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_SheetXML_2010() As String
            Get
                Return ResourceManager.GetString("xl_SheetXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_StylesXML_2010() As String
            Get
                Return ResourceManager.GetString("xl_StylesXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_StylesXML_2007() As String
            Get
                Return ResourceManager.GetString("xl_StylesXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_ThemeXML_2010() As String
            Get
                Return ResourceManager.GetString("xl_ThemeXML_2010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_WorkbookXML_2007() As String
            Get
                Return ResourceManager.GetString("xl_WorkbookXML_2007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property xl_WorkbookXML_2010() As String
            Get
                Return ResourceManager.GetString("xl_WorkbookXML_2010", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
