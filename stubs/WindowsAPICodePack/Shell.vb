' Stands in for Microsoft.WindowsAPICodePack's Shell.IconReference, which frmMain_FormClosing
' gives each jump list link. No icon is shown here, so nothing of it is kept.
Namespace Shell

    Public Class IconReference
        Public Sub New(ByVal moduleName As String, ByVal resourceId As Integer)
        End Sub
    End Class

End Namespace
