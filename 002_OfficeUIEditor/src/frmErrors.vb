''' <summary>
''' Docked list of the errors that the last validation of a customUI part found.
''' </summary>
Public Class frmErrors

    Public Sub New()
        InitializeComponent()

        ' Image 0 marks an error row.
        Me.imgErrors.Images.Add(My.Resources.marker_red_round)
    End Sub

    ''' <summary>
    ''' The document window keeps this window for its next validation, so closing it (as ClosePart
    ''' does) only hides it, as its close button does.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing OrElse e.CloseReason = CloseReason.None Then
            e.Cancel = True
            Me.Hide()
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class
