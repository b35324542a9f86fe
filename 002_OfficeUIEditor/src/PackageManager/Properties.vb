' Wraps a document's package and reads or writes its core properties through one enum key, so
' callers use a single setter and a single getter instead of touching each property. SetProperty
' casts the incoming object to text and converts it to a date for the three date keys, then
' flushes the package. GetProperty returns text and renders dates as strings. The two methods
' share only the wrapped document, which the constructor stores and both methods reach through its
' Package.
Imports MelraLor.Office.Document

Namespace PackageManager

    Public Class Properties
        ''' <summary>
        ''' Set once by the constructor; if it is Nothing, both methods fail on their first access
        ''' to Package.
        ''' </summary>
        Private m_Doc As Document
        ''' <summary>
        ''' Both methods take this key, and each member maps to the package property of the same
        ''' name; Created, LastPrinted and Modified are the date-valued ones.
        ''' </summary>
        Public Enum eProperties
            Category
            ContentStatus
            ContentType
            Created
            Creator
            Description
            Identifier
            Keywords
            Language
            LastModifiedBy
            LastPrinted
            Modified
            Revision
            Subject
            Title
            Version
        End Enum

        Public Sub New(ByVal Document As Document)
            m_Doc = Document
        End Sub

        ''' <summary>
        ''' Value is expected to be a String for every key. Any other type becomes Nothing through
        ''' TryCast, which clears a text property.
        ''' </summary>
        Public Sub SetProperty(ByVal Value As Object, ByVal eType As eProperties)
            Select Case eType
                Case eProperties.Category
                    m_Doc.Package.PackageProperties.Category = TryCast(Value, String)
                Case eProperties.ContentStatus
                    m_Doc.Package.PackageProperties.ContentStatus = TryCast(Value, String)
                Case eProperties.ContentType
                    m_Doc.Package.PackageProperties.ContentType = TryCast(Value, String)
                ' Date keys parse the string with CDate under the current culture, so text that
                ' GetProperty returned can be passed back unchanged. Text that does not parse
                ' throws an InvalidCastException before anything is flushed.
                Case eProperties.Created
                    m_Doc.Package.PackageProperties.Created = CDate(TryCast(Value, String))
                Case eProperties.Creator
                    m_Doc.Package.PackageProperties.Creator = TryCast(Value, String)
                Case eProperties.Description
                    m_Doc.Package.PackageProperties.Description = TryCast(Value, String)
                Case eProperties.Identifier
                    m_Doc.Package.PackageProperties.Identifier = TryCast(Value, String)
                Case eProperties.Keywords
                    m_Doc.Package.PackageProperties.Keywords = TryCast(Value, String)
                Case eProperties.Language
                    m_Doc.Package.PackageProperties.Language = TryCast(Value, String)
                Case eProperties.LastModifiedBy
                    m_Doc.Package.PackageProperties.LastModifiedBy = TryCast(Value, String)
                Case eProperties.LastPrinted
                    m_Doc.Package.PackageProperties.LastPrinted = CDate(TryCast(Value, String))
                Case eProperties.Modified
                    m_Doc.Package.PackageProperties.Modified = CDate(TryCast(Value, String))
                Case eProperties.Revision
                    m_Doc.Package.PackageProperties.Revision = TryCast(Value, String)
                Case eProperties.Subject
                    m_Doc.Package.PackageProperties.Subject = TryCast(Value, String)
                Case eProperties.Title
                    m_Doc.Package.PackageProperties.Title = TryCast(Value, String)
                Case eProperties.Version
                    m_Doc.Package.PackageProperties.Version = TryCast(Value, String)
            End Select

            ' Runs after every call, even for a key that no Case matches, so each property change
            ' is flushed on its own. Setting five properties therefore flushes five times.
            m_Doc.Package.Flush()
        End Sub

        ''' <summary>
        ''' Text properties come back as stored. Date properties are formatted by CStr under the
        ''' current culture, which is the same form SetProperty's CDate accepts; an unset date
        ''' returns Nothing.
        ''' </summary>
        Public Function GetProperty(ByVal eType As eProperties) As String
            Select Case eType
                Case eProperties.Category
                    Return m_Doc.Package.PackageProperties.Category
                Case eProperties.ContentStatus
                    Return m_Doc.Package.PackageProperties.ContentStatus
                Case eProperties.ContentType
                    Return m_Doc.Package.PackageProperties.ContentType
                Case eProperties.Created
                    ' The nullable date is unwrapped only after HasValue is checked, because
                    ' converting an empty nullable to Date would throw.
                    Return If(m_Doc.Package.PackageProperties.Created.HasValue, CStr(CDate(m_Doc.Package.PackageProperties.Created)), Nothing)
                Case eProperties.Creator
                    Return m_Doc.Package.PackageProperties.Creator
                Case eProperties.Description
                    Return m_Doc.Package.PackageProperties.Description
                Case eProperties.Identifier
                    Return m_Doc.Package.PackageProperties.Identifier
                Case eProperties.Keywords
                    Return m_Doc.Package.PackageProperties.Keywords
                Case eProperties.Language
                    Return m_Doc.Package.PackageProperties.Language
                Case eProperties.LastModifiedBy
                    Return m_Doc.Package.PackageProperties.LastModifiedBy
                Case eProperties.LastPrinted
                    Return If(m_Doc.Package.PackageProperties.LastPrinted.HasValue, CStr(CDate(m_Doc.Package.PackageProperties.LastPrinted)), Nothing)
                Case eProperties.Modified
                    Return If(m_Doc.Package.PackageProperties.Modified.HasValue, CStr(CDate(m_Doc.Package.PackageProperties.Modified)), Nothing)
                Case eProperties.Revision
                    Return m_Doc.Package.PackageProperties.Revision
                Case eProperties.Subject
                    Return m_Doc.Package.PackageProperties.Subject
                Case eProperties.Title
                    Return m_Doc.Package.PackageProperties.Title
                Case eProperties.Version
                    Return m_Doc.Package.PackageProperties.Version
                ' Reached only for an integer cast to the enum that is outside its defined
                ' members, since every named key has its own Case.
                Case Else
                    Return Nothing
            End Select
        End Function

    End Class

End Namespace
