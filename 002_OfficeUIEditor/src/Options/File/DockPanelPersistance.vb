' Saves the docking layout of the main form's panel to an XML file beside the executable and
' restores it at startup. While loading, the panel calls GetContentFromPersistString through the
' delegate built in the constructor, once for each saved pane, to turn the stored name back into a
' window.
Imports WeifenLuo.WinFormsUI.Docking

Namespace Options.File

    Public Class DockPanelPersistance

        Private m_deserializeDockContent As DeserializeDockContent

#Region "Constructors"

        Public Sub New()
            m_deserializeDockContent = New DeserializeDockContent(AddressOf GetContentFromPersistString)
        End Sub

#End Region

#Region "Config file path"

        Public ReadOnly Property ConfigFilePath() As String
            Get
                Dim FilePath As String = My.Application.Info.DirectoryPath + "\"
                Return FilePath + "config.dockpanel.persistence.xml"
            End Get
        End Property

#End Region

        Public Sub Read(ByVal frm As frmMain)
            If System.IO.File.Exists(Me.ConfigFilePath) Then
                frm.dckPanel.LoadFromXml(Me.ConfigFilePath, m_deserializeDockContent)
            End If
        End Sub

        Public Sub Write(ByVal dck As DockPanel)
            dck.SaveAsXml(Me.ConfigFilePath)
        End Sub

        ''' <summary>
        ''' Compares against the full type name stored in the layout. Only the toolbox pane is
        ''' rebuilt; any other name gets Nothing back.
        ''' </summary>
        Private Function GetContentFromPersistString(ByVal persistString As String) As WeifenLuo.WinFormsUI.Docking.IDockContent

            If persistString = GetType(frmToolbox).ToString Then
                Return New frmToolbox(frmMain)
            End If

            Return Nothing
        End Function

    End Class

End Namespace
