' Saves and restores the main form's position, size and window state as XML text in
' config.application.persistence.xml. The conversion to and from that text is done by
' RestoreFormPosition.
Namespace Options.File

    Public Class WindowPositions

#Region "Config file path"

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim FilePath As String = My.Application.Info.DirectoryPath + "\"
                Return FilePath + "config.application.persistence.xml"
            End Get
        End Property

#End Region

        Public Sub Read(ByVal frm As frmMain)

            If System.IO.File.Exists(Me.ConfigFilePath) Then

                Using fsr As New System.IO.StreamReader(Me.ConfigFilePath)
                    Dim allText As String = fsr.ReadToEnd
                    RestoreFormPosition.GeometryFromString(allText, frm)
                End Using

            End If

        End Sub

        Public Overloads Sub Refresh()

        End Sub

        Public Overloads Sub Write(ByVal frm As frmMain)

            ' Save in XML format in a file

            Dim XMLstring = RestoreFormPosition.GeometryToString(frm)
            ' Nothing means the form was minimised, so the file saved earlier is kept. An empty
            ' string from a failed conversion is not caught here and overwrites the file.
            If XMLstring Is Nothing Then
                Exit Sub
            End If
            Using fsw As New System.IO.StreamWriter(Me.ConfigFilePath, False)
                fsw.Write(XMLstring)
            End Using

        End Sub
      
    End Class

End Namespace
