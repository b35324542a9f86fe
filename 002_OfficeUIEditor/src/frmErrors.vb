''' <summary>
''' Docked list of the errors that the last validation of a customUI part found.
''' </summary>
Public Class frmErrors

    Public Sub New()
        InitializeComponent()

        ' Image 0 marks an error row.
        Me.imgErrors.Images.Add(My.Resources.marker_red_round)
    End Sub

End Class
