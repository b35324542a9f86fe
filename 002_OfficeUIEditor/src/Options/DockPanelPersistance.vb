' Saves and restores the docking layout of the main form as config.dockpanel.xml in the per-user
' application data folder. Read loads the layout into the main form's dock panel only when that
' file exists, and uses GetContentFromPersistString to recreate each saved pane. Write saves the
' given panel's layout to the same path.
Imports WeifenLuo.WinFormsUI.Docking

Namespace Options
    Public Class DockPanelPersistance

        Private m_deserializeDockContent As WeifenLuo.WinFormsUI.Docking.DeserializeDockContent = New DeserializeDockContent(AddressOf GetContentFromPersistString)

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim config_path As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                Dim config_version As String = My.Application.Info.Version.ToString
                ' Removing the version text from the per-user path keeps one layout file across
                ' application versions.
                config_path = config_path.Replace(config_version, "")
                Return config_path & "config.dockpanel.xml"
            End Get
        End Property

        Public Sub Read(ByVal frm As OfficeUIEditor.frmMain)
            If IO.File.Exists(ConfigFilePath) Then frm.dckPanel.LoadFromXml(ConfigFilePath, m_deserializeDockContent)
        End Sub

        Public Sub Write(ByVal dck As WeifenLuo.WinFormsUI.Docking.DockPanel)
            dck.SaveAsXml(ConfigFilePath)
        End Sub

        ''' <summary>
        ''' Only the toolbox pane is recognised and rebuilt for the main form; any other persist
        ''' string gets Nothing.
        ''' </summary>
        Private Function GetContentFromPersistString(ByVal persistString As String) As IDockContent
            If persistString = GetType(OfficeUIEditor.frmToolbox).ToString() Then
                Return New frmToolbox(My.Forms.frmMain)
            End If

            Return Nothing
        End Function

    End Class
End Namespace
