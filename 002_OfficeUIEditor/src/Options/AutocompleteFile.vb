' Loads the editor's autocomplete word lists from config.autocomplete.xml in the program's folder
' into string fields, one per known element name. Read is the only member that fills these fields.
' The properties only expose or replace that text in memory. Refresh and Write do nothing here, so
' values changed through the properties are never saved back to the file.
Namespace Options

    Public Class AutocompleteFile : Implements Actions

#Region " Properties "

    ''' <summary>
    ''' Each field stays Nothing until Read meets its element. If an element appears more than once,
    ''' the last occurrence wins, because each match simply overwrites the field.
    ''' </summary>
    Private _Elements As String
    Private _Attributes As String
    Private _Elements2010 As String
    Private _Attributes2010 As String
    Private _imageMso As String
    Private _NamingConvention As String
    Private _ExcelTabs As String
    Private _ExcelContextualTabs As String
    Private _ExcelGroups As String
    Private _WordTabs As String
    Private _WordContextualTabs As String
    Private _WordGroups As String
    Private _PowerPointTabs As String
    Private _PowerPointContextualTabs As String
    Private _PowerPointGroups As String

    Public Property Elements() As String
        Get
            Return _Elements
        End Get
        Set(ByVal value As String)
            _Elements = value
        End Set
    End Property
    Public Property Attributes() As String
        Get
            Return _Attributes
        End Get
        Set(ByVal value As String)
            _Attributes = value
        End Set
    End Property
    Public Property Elements2010() As String
        Get
            Return _Elements2010
        End Get
        Set(ByVal value As String)
            _Elements2010 = value
        End Set
    End Property
    Public Property Attributes2010() As String
        Get
            Return _Attributes2010
        End Get
        Set(ByVal value As String)
            _Attributes2010 = value
        End Set
    End Property
    Public Property ImageMso() As String
        Get
            Return _imageMso
        End Get
        Set(ByVal value As String)
            _imageMso = value
        End Set
    End Property
    Public Property NamingConvention() As String
        Get
            Return _NamingConvention
        End Get
        Set(ByVal value As String)
            _NamingConvention = value
        End Set
    End Property
    Public Property ExcelTabs() As String
        Get
            Return _ExcelTabs
        End Get
        Set(ByVal value As String)
            _ExcelTabs = value
        End Set
    End Property
    Public Property ExcelContextualTabs() As String
        Get
            Return _ExcelContextualTabs
        End Get
        Set(ByVal value As String)
            _ExcelContextualTabs = value
        End Set
    End Property
    Public Property ExcelGroups() As String
        Get
            Return _ExcelGroups
        End Get
        Set(ByVal value As String)
            _ExcelGroups = value
        End Set
    End Property
    Public Property WordTabs() As String
        Get
            Return _WordTabs
        End Get
        Set(ByVal value As String)
            _WordTabs = value
        End Set
    End Property
    Public Property WordContextualTabs() As String
        Get
            Return _WordContextualTabs
        End Get
        Set(ByVal value As String)
            _WordContextualTabs = value
        End Set
    End Property
    Public Property WordGroups() As String
        Get
            Return _WordGroups
        End Get
        Set(ByVal value As String)
            _WordGroups = value
        End Set
    End Property
    Public Property PowerPointTabs() As String
        Get
            Return _PowerPointTabs
        End Get
        Set(ByVal value As String)
            _PowerPointTabs = value
        End Set
    End Property
    Public Property PowerPointContextualTabs() As String
        Get
            Return _PowerPointContextualTabs
        End Get
        Set(ByVal value As String)
            _PowerPointContextualTabs = value
        End Set
    End Property
    Public Property PowerPointGroups() As String
        Get
            Return _PowerPointGroups
        End Get
        Set(ByVal value As String)
            _PowerPointGroups = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Reads the file once from start to finish and ignores any element not named below. A
    ''' malformed document makes XmlTextReader throw out of this method, which leaves the fields
    ''' already read holding their new values.
    ''' </summary>
    Public Sub Read() Implements Actions.Read

        ' A missing file is reported to the user and Read returns without touching any field, so
        ' earlier values, or Nothing on a first load, stay in place.
        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\config.autocomplete.xml") Then
            MessageBox.Show("The file 'config.autocomplete.xml' is missing.")
            Return
        End If

        Using xmlr As Xml.XmlTextReader = New Xml.XmlTextReader(My.Application.Info.DirectoryPath & "\config.autocomplete.xml")
            With xmlr
                ' Clearing the resolver stops the reader from fetching external DTDs or entities
                ' that the file refers to.
                .XmlResolver = Nothing
                ' Every node is visited and element names are matched without regard to nesting,
                ' so a known name anywhere in the document is picked up.
                Do While xmlr.Read
                    Select Case xmlr.NodeType
                        Case Xml.XmlNodeType.Element
                            ' ReadString collects the element's text content. Trim strips the
                            ' outer whitespace, then every CR and LF inside is deleted with
                            ' nothing put in its place. For example, abc followed by a line break
                            ' and def becomes abcdef, so entries in the file must be separated by
                            ' something other than a line break.
                            If xmlr.Name = "elements" Then _Elements = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "attributes" Then _Attributes = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "elements2010" Then _Elements2010 = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "attributes2010" Then _Attributes2010 = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "imageMso" Then _imageMso = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "namingconventions" Then _NamingConvention = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "exceltabs" Then _ExcelTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "excelcontextualtabs" Then _ExcelContextualTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "excelgroups" Then _ExcelGroups = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "wordtabs" Then _WordTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "wordcontextualtabs" Then _WordContextualTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "wordgroups" Then _WordGroups = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "powerpointtabs" Then _PowerPointTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "powerpointcontextualtabs" Then _PowerPointContextualTabs = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                            If xmlr.Name = "powerpointgroups" Then _PowerPointGroups = xmlr.ReadString().Trim.Replace(vbCr, "").Replace(vbLf, "")
                    End Select
                Loop
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Calling this has no effect, so nothing loaded here is pushed to open editors by this method.
    ''' </summary>
    Public Sub Refresh() Implements Actions.Refresh

        'Do nothing
        'Implemented to receive inheritance.

    End Sub

    ''' <summary>
    ''' Calling this has no effect, so the file on disk is only ever read by this class.
    ''' </summary>
    Public Sub Write() Implements Actions.Write

        'Do nothing.
        'Implemented to receive inheritance.

    End Sub

#End Region

    End Class

End Namespace
