''' <summary>
''' Dialog with the core properties of a document. OK writes back the fields the user changed.
''' </summary>
Public Class frmProperties

    Private _Document As PackageManager.Document
    Private _Properties As PackageManager.Properties

    ''' <summary>
    ''' Adds a labelled field for each core property, holding its current value. The text box is
    ''' named after the property and keeps the shown value in its Tag.
    ''' </summary>
    Public Sub New(ByVal Document As PackageManager.Document)
        InitializeComponent()

        _Document = Document
        _Properties = New PackageManager.Properties(Document)

        For Each eType As PackageManager.Properties.eProperties In [Enum].GetValues(GetType(PackageManager.Properties.eProperties))
            ' An unset date property comes back as Nothing, and the field is shown empty.
            Dim value As String = _Properties.GetProperty(eType)

            Dim lbl As New Label()
            lbl.AutoSize = True
            lbl.Anchor = AnchorStyles.Left
            ' "LastModifiedBy" becomes "Last Modified By:".
            lbl.Text = System.Text.RegularExpressions.Regex.Replace(eType.ToString(), "\B([A-Z])", " $1") & ":"

            Dim txt As New TextBox()
            txt.Name = eType.ToString()
            txt.Text = value
            txt.Tag = txt.Text
            txt.Dock = DockStyle.Fill

            Me.tlpProperties.Controls.Add(lbl)
            Me.tlpProperties.Controls.Add(txt)
        Next
    End Sub

    Private Shared Function _IsDate(ByVal eType As PackageManager.Properties.eProperties) As Boolean
        Return eType = PackageManager.Properties.eProperties.Created OrElse _
               eType = PackageManager.Properties.eProperties.LastPrinted OrElse _
               eType = PackageManager.Properties.eProperties.Modified
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim changed As New List(Of TextBox)
        For Each txt As TextBox In Me.tlpProperties.Controls.OfType(Of TextBox)()
            If txt.Text <> CStr(txt.Tag) Then changed.Add(txt)
        Next

        ' Dates are checked before anything is written, so a bad date leaves the package as it was
        ' and keeps the dialog open.
        For Each txt As TextBox In changed
            If _IsDate(CType([Enum].Parse(GetType(PackageManager.Properties.eProperties), txt.Name), PackageManager.Properties.eProperties)) _
               AndAlso Not IsDate(txt.Text) Then
                MessageBox.Show(Me, String.Format("'{0}' is not a date.", txt.Text), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt.Focus()
                Me.DialogResult = DialogResult.None
                Return
            End If
        Next

        For Each txt As TextBox In changed
            _Properties.SetProperty(txt.Text, CType([Enum].Parse(GetType(PackageManager.Properties.eProperties), txt.Name), PackageManager.Properties.eProperties))
        Next
        If changed.Count > 0 Then _Document.IsDirty = True
    End Sub

End Class
