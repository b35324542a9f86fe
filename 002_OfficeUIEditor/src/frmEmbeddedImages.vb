''' <summary>
''' Dialog listing the images imported into the parent document's package so the user can pick some.
''' The constructor fills the column headers, keeps the parent form and loads the list with showAll
''' False, which hides images the active part already uses (matched by FullPath). Toggling the
''' checkbox reloads the list in the other mode. Open copies each selected item's ImageContainer
''' from its Tag into SelectedImages and closes with OK, so the caller reads SelectedImages after an
''' OK result; Cancel closes with Cancel.
''' </summary>
Public Class frmEmbeddedImages

    Private _ParentForm As frmDocumentParent

    Private _DocumentImages As List(Of PackageManager.Images.ImageContainer)

    ''' <summary>
    ''' Filled only by btnOpen_Click; items add to whatever is already there.
    ''' </summary>
    Friend SelectedImages As New List(Of PackageManager.Images.ImageContainer)

    Public Sub New(ByVal ActiveDocument As frmDocumentParent)

        InitializeComponent()

        lstImages.Columns(0).Text = My.Resources.frmDocumentImages_Header_Name
        lstImages.Columns(1).Text = My.Resources.frmDocumentImages_Header_Size
        lstImages.Columns(2).Text = My.Resources.frmDocumentImages_Header_Extension

        _ParentForm = ActiveDocument
        _LoadImages(False)

    End Sub

    Public Sub _LoadImages(ByVal showAll As Boolean)
        ' Both image lists and the items are emptied so a reload from the checkbox starts from
        ' nothing.
        lstImages.SmallImageList.Images.Clear()
        lstImages.LargeImageList.Images.Clear()
        lstImages.Items.Clear()

        Dim IsImageAdded As Boolean
        ' The CType throws if the active part is not a CustomUIParts.
        Dim PartImages As List(Of PackageManager.Images.ImageContainer) = (New PackageManager.Images(_ParentForm.Package, CType(_ParentForm.ActivePart, PackageManager.Part.CustomUIParts))).FromPart.GetImages
        _DocumentImages = _ParentForm.Package.Images.FromDocument.GetImportedImages

        For Each documentImg As PackageManager.Images.ImageContainer In _DocumentImages
            IsImageAdded = False

            If showAll Then
                _LoadListView(documentImg)
            Else
                ' For example, if the document has images A, B and C and the part uses B, only A
                ' and C are listed.
                For Each partImg As PackageManager.Images.ImageContainer In PartImages
                    If partImg.FullPath = documentImg.FullPath Then
                        IsImageAdded = True
                        Exit For
                    End If
                Next

                If Not IsImageAdded Then
                    _LoadListView(documentImg)
                End If
            End If
        Next
    End Sub

    Private Sub _LoadListView(ByVal img As PackageManager.Images.ImageContainer)
        ' Images are keyed by RelationshipID, the same key the item below uses to find its icon.
        lstImages.SmallImageList.Images.Add(img.RelationshipID, img.Image)
        lstImages.LargeImageList.Images.Add(img.RelationshipID, img.Image)

        ' An ID such as "logo.png" is shown as "logo".
        Dim lvItem As New ListViewItem(IO.Path.GetFileNameWithoutExtension(img.RelationshipID), img.RelationshipID)
        lvItem.SubItems.Add(img.Image.Size.Width & " x " & img.Image.Size.Height, Color.Gray, lvItem.BackColor, lvItem.Font)
        lvItem.SubItems.Add(img.Extension, Color.Gray, lvItem.BackColor, New Font(lvItem.Font, FontStyle.Italic))
        ' The Tag carries the container so btnOpen_Click can return it without a lookup.
        lvItem.Tag = img

        lstImages.Items.Add(lvItem)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' With nothing selected, the dialog stays open.
        If lstImages.SelectedItems.Count = 0 Then
            Exit Sub '// no image selected?
        End If

        For Each lvItem As ListViewItem In lstImages.SelectedItems
            If lvItem.Selected Then
                SelectedImages.Add(CType(lvItem.Tag, PackageManager.Images.ImageContainer))

            End If
        Next
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        _LoadImages(CheckBox1.Checked)
    End Sub
End Class
