''' <summary>
''' About box with the program's title, version, copyright and description.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With My.Application.Info
            Me.Text = String.Format(Me.Text, .Title)
            Me.lblTitle.Text = .Title
            Me.lblVersion.Text = String.Format(Me.lblVersion.Text, .Version.ToString())
            Me.lblCopyright.Text = .Copyright
            Me.lblDescription.Text = .Description
        End With
    End Sub

End Class
