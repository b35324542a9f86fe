' Declares the contract for reading, writing, refreshing and defaulting a configuration file.
Namespace Options.File
    Public Interface Actions
        Sub Read()
        Sub Write()
        Sub Refresh()
        Sub SetDefaultValues()

        ReadOnly Property ConfigFilePath() As String
    End Interface
End Namespace
