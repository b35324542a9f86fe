' Shows a tool window whose three toolboxes offer XML snippets and sample files, and pushes the
' chosen text into the main form's active document. Toolbox1 and Toolbox2 get their items by
' filtering the snippets read in the constructor. Toolbox3 lists the files found in the
' Data\Samples\2007 and Data\Samples\2010 folders. Each item's Tag holds a Snippet, which the
' mouse handlers read back. Every action reaches the editor through _getEditorWindow and the
' parent's active document, and closing the window clears the parent's reference to it.
Imports GDRSolutions.Controls

Public Class frmToolbox

    Private _ParentForm As frmMain
    ''' <summary>
    ''' Filled once in the constructor; both _LoadGroup overloads only read its Snippets list.
    ''' </summary>
    Private _Snippets As New Options.File.Toolbox

    Friend Sub New(ByVal parentForm As frmMain)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ParentForm = parentForm

        ' The snippets are read before the Load event runs, so the groups built in frmToolbox_Load
        ' can see them.
        _Snippets.Read()
    End Sub

    Private Sub frmToolbox_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' This stops the parent form from holding a reference to a window that has closed.
        _ParentForm.ToolboxWindow = Nothing
    End Sub

    Private Sub frmToolbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim g As ToolboxGroup

        '
        'Group #1 - CustomUIs
        g = New ToolboxGroup("CustomUIs")
        ' The group keys start again at "1" in each toolbox, so a key is unique only within one
        ' toolbox.
        Me.Toolbox1.Groups.Add("1", g)
        _LoadGroup(g, "CustomUI")

        '
        'Group #2 - Ribbon
        g = New ToolboxGroup("Ribbon")
        Me.Toolbox1.Groups.Add("2", g)
        _LoadGroup(g, "Container", "Ribbon")

        '
        'Group #3 - QAT
        g = New ToolboxGroup("QAT")
        Me.Toolbox1.Groups.Add("3", g)
        _LoadGroup(g, "Container", "QAT")

        '
        'Group #4 - Repurpose Commands
        g = New ToolboxGroup("Repurpose Commands")
        Me.Toolbox1.Groups.Add("4", g)
        _LoadGroup(g, "Container", "Repurpose")

        '
        'Group #5 - Backstage
        g = New ToolboxGroup("Backstage (2010 Only)")
        Me.Toolbox1.Groups.Add("5", g)
        _LoadGroup(g, "Container", "Backstage")

        '
        'Group #6 - ContextMenus
        g = New ToolboxGroup("Context Menus (2010 Only)")
        Me.Toolbox1.Groups.Add("6", g)
        _LoadGroup(g, "Container", "ContextMenus")

        '
        'Group #7 - Ribbon
        g = New ToolboxGroup("Ribbon")
        Me.Toolbox2.Groups.Add("1", g)
        _LoadGroup(g, "Control", "Ribbon")

        '
        'Group #8 - Backstage
        g = New ToolboxGroup("Backstage (2010 Only)")
        Me.Toolbox2.Groups.Add("2", g)
        _LoadGroup(g, "Control", "Backstage")

        '
        'Group #9 - Office 2007 samples
        g = New ToolboxGroup("Office 2007")
        Me.Toolbox3.Groups.Add("1", g)

        ' Each file in the folder becomes one item, labelled with its name without the extension:
        ' "Sample.xml" becomes "Sample". If the folder is missing, GetFiles throws and the rest of
        ' Load is skipped.
        For Each fle As String In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Data\Samples\2007")
            Dim s2007 As New Options.File.Toolbox.Snippet

            s2007.OfficeProduct = "2007"
            s2007.ShortCut = System.IO.Path.GetFileNameWithoutExtension(fle)
            s2007.RealCode = fle

            Dim t As New ToolboxItem(s2007.ShortCut, 0, New ToolboxType(GetType(TextBox), 150, 20))
            t.Tag = s2007
            g.Items.Add(t)
        Next

        '
        'Group #10 - Office 2010 samples
        g = New ToolboxGroup("Office 2010")
        Me.Toolbox3.Groups.Add("2", g)

        For Each fle As String In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Data\Samples\2010")
            Dim s2010 As New Options.File.Toolbox.Snippet

            s2010.OfficeProduct = "2010"
            s2010.ShortCut = System.IO.Path.GetFileNameWithoutExtension(fle)
            s2010.RealCode = fle

            Dim t As New ToolboxItem(s2010.ShortCut, 0, New ToolboxType(GetType(TextBox), 150, 20))
            t.Tag = s2010
            g.Items.Add(t)
        Next

    End Sub

    ''' <summary>
    ''' This overload filters on Type only, so the CustomUI group shows matching snippets for every
    ''' OfficeProduct.
    ''' </summary>
    Private Sub _LoadGroup(ByVal tbGroup As ToolboxGroup, ByVal ElementType As String)
        For Each snp As Options.File.Toolbox.Snippet In _Snippets.Snippets
            If snp.Type = ElementType Then
                Dim item As New ToolboxItem(snp.FullName, 0, New ToolboxType(GetType(TextBox), 150, 20))
                item.Tag = snp
                tbGroup.Items.Add(item)
            End If
        Next
    End Sub

    Private Sub _LoadGroup(ByVal tbGroup As ToolboxGroup, ByVal ElementType As String, ByVal OfficeProduct As String)
        For Each snp As Options.File.Toolbox.Snippet In _Snippets.Snippets
            ' Both fields must equal the arguments exactly. Here OfficeProduct holds a category
            ' such as "Ribbon" or "Backstage", not an Office version.
            If snp.Type = ElementType And snp.OfficeProduct = OfficeProduct Then
                Dim item As New ToolboxItem(snp.FullName, 0, New ToolboxType(GetType(TextBox), 150, 20))
                item.Tag = snp
                tbGroup.Items.Add(item)
            End If
        Next
    End Sub

    Private Sub Toolbox3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Toolbox3.MouseDoubleClick
        Dim objEditor As frmEditor = _getEditorWindow()

        If objEditor Is Nothing Then Exit Sub

        Dim tbItem As ToolboxItem = CType(sender, Toolbox).SelectedItem
        If tbItem Is Nothing Then Exit Sub

        ' A sample is accepted only when the editor label contains its version. For example, a
        ' label containing "2010" with a "2007" sample falls to the message below. The
        ' non-short-circuit And/Or casts the Tag on every side.
        If (objEditor.lblCustomUI.Text.Contains("2007") And DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).OfficeProduct = "2007") Or (objEditor.lblCustomUI.Text.Contains("2010") And DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).OfficeProduct = "2010") Then

            ' The user is asked to confirm only when the editor already has text.
            If objEditor.Scintilla1.Text.Length > 0 Then
                If MessageBox.Show("You are about to overwrite the current content." & vbCrLf & vbCrLf & "Do you want to continue?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            End If

            CType(_ParentForm.dckPanel.ActiveDocument, frmDocumentParent).LoadTextFromXML(DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).RealCode)
        Else
            MessageBox.Show("The selected sample is not designed for this customUI.")
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no active document or it has no editor window, and each
    ''' handler then ignores the click.
    ''' </summary>
    Private Function _getEditorWindow() As frmEditor
        If CType(_ParentForm.dckPanel.ActiveDocument, frmDocumentParent) Is Nothing Then Return Nothing
        If CType(_ParentForm.dckPanel.ActiveDocument, frmDocumentParent).EditorWindow Is Nothing Then Return Nothing
        Return CType(_ParentForm.dckPanel.ActiveDocument, frmDocumentParent).EditorWindow
    End Function

    Private Sub Toolbox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Toolbox1.MouseDown, Toolbox2.MouseDown
        Dim objEditor As frmEditor = _getEditorWindow()

        If objEditor Is Nothing Then Exit Sub

        Dim tbItem As ToolboxItem = CType(sender, Toolbox).SelectedItem
        If tbItem Is Nothing Then Exit Sub

        If e.Button = MouseButtons.Left Then
            ' The first press of a double-click arrives with Clicks = 1 and starts a drag. The
            ' second press arrives with Clicks = 2 and inserts the snippet.
            Select Case e.Clicks
                Case 1
                    '
                    'Drag List Item
                    Dim strXML As String = DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).RealCode
                    ' The $caret$ marker is removed only from dragged text; the double-click path
                    ' passes RealCode to Scintilla unchanged.
                    strXML = strXML.Replace("$caret$", "")
                    CType(sender, Toolbox).DoDragDrop(strXML, DragDropEffects.Copy)
                Case 2
                    '
                    'Add to Scintilla
                    If objEditor.lblCustomUI.Text.Contains("2007") And DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).OfficeProduct = "Backstage" Or objEditor.lblCustomUI.Text.Contains("2007") And DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).OfficeProduct = "ContextMenus" Then
                        MessageBox.Show("The selected container or control is not designed for this customUI.")
                    Else
                        Dim sniptXML As New ScintillaNet.Snippet(DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).ShortCut, DirectCast(tbItem.Tag, OfficeUIEditor.Options.File.Toolbox.Snippet).RealCode)

                        ' The list is cleared first so that it holds just the snippet being
                        ' inserted.
                        objEditor.Scintilla1.Snippets.List.Clear()
                        objEditor.Scintilla1.Snippets.List.Add(sniptXML)
                        objEditor.Scintilla1.Snippets.InsertSnippet(sniptXML)
                    End If
            End Select
        End If
    End Sub

    Private Sub Toolbox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Toolbox1.DragOver, Toolbox2.DragOver
        ' Any text payload is accepted as a copy; for other data the effect is left as it was.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Any other tab index leaves the description text unchanged.
        Select Case TabControl1.SelectedIndex
            Case 0, 1
                lblDescription.Text = "Double-Click or DragDrop to add the container or control to the editor."
            Case 2
                lblDescription.Text = "Double-Click to add sample code to the editor"
        End Select
    End Sub
End Class
