''' <summary>
''' The editor's windows and dialogs, driven through their controls.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub J15_Validate_ListsErrorsInTheErrorsWindowBelowTheEditor()
        Dim file As String = DocumentTests.NewFile("docm")
        Using doc As New Document(file)
            doc.CreatePart(Part.CustomUIParts.RibbonX12)
            doc.SavePart(Part.CustomUIParts.RibbonX12, "<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui"">" & vbLf &
                "<ribbon><tabs><tab id=""t1"" label=""T""><group id=""g1"" label=""G""><buttn id=""b1""/></group></tab></tabs></ribbon></customUI>")
            doc.Save()
        End Using
        ' The window is shown in the main form's dock panel directly, so the errors window can
        ' dock below the editor.
        Dim main As frmMain = OfficeUIEditor.My.MyProject.Forms.frmMain
        Dim wnd As New frmDocumentParent(file)
        wnd.Show(main.dckPanel)
        For run As Integer = 1 To 2
            ' The second run follows a reopening of the part, which closes the errors window.
            wnd.OpenPart(XMLParts.RibbonX12, False)
            ' The answer is registered first for the dialog that validation shows.
            UI.Answer(UI.Click("OK"))
            Assert.False(wnd.ValidateXML(False))
            Assert.Equal(WeifenLuo.WinFormsUI.Docking.DockState.DockBottom, wnd.ValidationWindow.DockState)
            ' Single asserts there is exactly one error row.
            Dim item As ListViewItem = wnd.ValidationWindow.ListView1.Items.Cast(Of ListViewItem)().Single()
            Assert.Equal(0, item.ImageIndex)
            ' The error row's sub items give the part name and the line, here 2.
            Assert.Equal(New String() {"RibbonX12", "2"}, {item.SubItems(1).Text, item.SubItems(2).Text})
        Next
        wnd.Close()
    End Sub

    <Fact>
    Public Sub J10_Properties_ChangedTitleAndCreatorReachTheSavedFile_UnsetDatesStayUnset()
        Dim file As String = DocumentTests.NewFile("docx")
        Using doc As New Document(file)
            ' The properties form edits the Document directly, with no document window involved.
            Using frm As New frmProperties(doc)
                frm.Show()
                frm.tlpProperties.Controls("Title").Text = "Quarterly report"
                frm.tlpProperties.Controls("Creator").Text = "Ann Author"
                frm.btnOK.PerformClick()
            End Using
            ' Confirming the form is enough to mark the document dirty.
            Assert.True(doc.IsDirty)
            doc.Save()
        End Using
        Using pkg As Package = Package.Open(file, FileMode.Open, FileAccess.Read)
            Assert.Equal("Quarterly report", pkg.PackageProperties.Title)
            Assert.Equal("Ann Author", pkg.PackageProperties.Creator)
            ' LastPrinted was never set, so it stays null after save instead of taking a date.
            Assert.Null(pkg.PackageProperties.LastPrinted)
        End Using
    End Sub

End Class
