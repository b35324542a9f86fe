' Stands in for the taskbar jump list of Microsoft.WindowsAPICodePack, as frmMain_FormClosing
' uses it. This machine has no taskbar, so Refresh writes the list to jumplist.txt beside the
' program instead of showing it.
Namespace Taskbar

    Public NotInheritable Class TaskbarManager
        Private Sub New()
        End Sub

        ''' <summary>
        ''' True here, so the caller builds its list and Refresh writes it out.
        ''' </summary>
        Public Shared ReadOnly Property IsPlatformSupported() As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Enum JumpListKnownCategoryType
        Neither
        Recent
        Frequent
    End Enum

    Public Class JumpList
        Private ReadOnly _Categories As New List(Of JumpListCustomCategory)

        Private Sub New()
        End Sub

        Public Shared Function CreateJumpList() As JumpList
            Return New JumpList
        End Function

        Public Property KnownCategoryToDisplay() As JumpListKnownCategoryType

        ''' <summary>
        ''' The list holds no user tasks here, so there is nothing to clear.
        ''' </summary>
        Public Sub ClearAllUserTasks()
        End Sub

        Public Sub AddCustomCategories(ByVal ParamArray categories() As JumpListCustomCategory)
            _Categories.AddRange(categories)
        End Sub

        ''' <summary>
        ''' Writes jumplist.txt in the program's folder, replacing the last one: a
        ''' "[category]" line per category, then one "title|path|arguments" line per link.
        ''' </summary>
        Public Sub Refresh()
            Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jumplist.txt")
            Using sw As New IO.StreamWriter(path, False)
                For Each category As JumpListCustomCategory In _Categories
                    sw.WriteLine("[" & category.Name & "]")
                    For Each link As JumpListLink In category.Links
                        sw.WriteLine(link.Title & "|" & link.Path & "|" & link.Arguments)
                    Next
                Next
            End Using
        End Sub
    End Class

    Public Class JumpListCustomCategory
        Friend ReadOnly Links As New List(Of JumpListLink)

        Public Sub New(ByVal categoryName As String)
            Name = categoryName
        End Sub

        Public ReadOnly Property Name() As String

        Public Sub AddJumpListItems(ByVal ParamArray items() As JumpListLink)
            Links.AddRange(items)
        End Sub
    End Class

    Public Class JumpListLink
        Public Sub New(ByVal pathValue As String, ByVal titleValue As String)
            Path = pathValue
            Title = titleValue
        End Sub

        Public ReadOnly Property Path() As String
        Public ReadOnly Property Title() As String
        Public Property Arguments() As String
        Public Property IconReference() As Shell.IconReference
    End Class

End Namespace
