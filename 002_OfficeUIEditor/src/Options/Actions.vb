' Declares the read, write and refresh contract that Snippets and Styler implement.
Namespace Options
    Public Interface Actions
        Sub Read()
        Sub Write()
        Sub Refresh()
    End Interface
End Namespace
