''' <summary>
''' Generate Callbacks (J16): the VBA stubs for the callbacks a customUI part names.
''' </summary>
Public Class CallbacksTests

    ''' <summary>
    ''' rootAttributes is spliced in right after the namespace, so it needs a leading space.
    ''' Newlines are turned into vbLf, so the expected strings hold on any platform.
    ''' </summary>
    Private Shared Function Generate(body As String, Optional rootAttributes As String = "") As String
        Dim doc As New XmlDocument()
        doc.LoadXml("<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui""" & rootAttributes & ">" & body & "</customUI>")
        Return CallbacksBuilder.GenerateCallback(doc).ToString().Replace(Environment.NewLine, vbLf)
    End Function

    <Fact>
    Public Sub J16_EachKindOfControl_GetsItsSignature()
        Dim vba As String = Generate("<ribbon><tabs><tab id=""tab1"" getLabel=""GetLabel""><group id=""grp1"">" &
            "<button id=""button1"" onAction=""Button1Click""/>" &
            "<toggleButton id=""toggle1"" onAction=""ToggleClick"" getPressed=""GetPressed""/>" &
            "<gallery id=""gallery1"" onAction=""GallerySelect"" getItemCount=""GetCount"" getItemImage=""GetItemImage""/>" &
            "<comboBox id=""combo1"" onChange=""ComboChange""/>" &
            "</group></tab></tabs></ribbon><backstage onShow=""BackstageShow""/>", " onLoad=""RibbonLoaded"" loadImage=""LoadImage""")
        ' Root callbacks come first, then the controls in document order. Each stub is a comment
        ' naming the id (or the element name, as for customUI and backstage) and the attribute,
        ' then Sub, End Sub and a blank line. Signatures vary by attribute and control: onAction
        ' gains pressed on a toggleButton and id and index on a gallery, and get callbacks end in
        ' ByRef returnedVal.
        Assert.Equal(
            "'Callback for customUI onLoad" & vbLf & "Sub RibbonLoaded(ribbon As IRibbonUI)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for customUI loadImage" & vbLf & "Sub LoadImage(imageId As String, ByRef image)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for tab1 getLabel" & vbLf & "Sub GetLabel(control As IRibbonControl, ByRef returnedVal)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for button1 onAction" & vbLf & "Sub Button1Click(control As IRibbonControl)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for toggle1 onAction" & vbLf & "Sub ToggleClick(control As IRibbonControl, pressed As Boolean)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for toggle1 getPressed" & vbLf & "Sub GetPressed(control As IRibbonControl, ByRef returnedVal)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for gallery1 onAction" & vbLf & "Sub GallerySelect(control As IRibbonControl, id As String, index As Integer)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for gallery1 getItemCount" & vbLf & "Sub GetCount(control As IRibbonControl, ByRef returnedVal)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for gallery1 getItemImage" & vbLf & "Sub GetItemImage(control As IRibbonControl, index As Integer, ByRef returnedVal)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for combo1 onChange" & vbLf & "Sub ComboChange(control As IRibbonControl, text As String)" & vbLf & "End Sub" & vbLf & vbLf &
            "'Callback for backstage onShow" & vbLf & "Sub BackstageShow(contextObject As Object)" & vbLf & "End Sub" & vbLf & vbLf, vba)
    End Sub

    <Fact>
    Public Sub J16_NameUsedTwice_WrittenOnce()
        Dim vba As String = Generate("<ribbon><tabs><tab idMso=""TabHome""><group id=""g"">" &
            "<button id=""b1"" onAction=""Click"" getEnabled=""IsEnabled""/><button id=""b2"" onAction=""Click"" getEnabled=""IsEnabled""/>" &
            "</group></tab></tabs></ribbon>")
        ' Counting occurrences as split pieces minus one, each shared name must be written once,
        ' and its comment names b1, the first control to use it.
        Assert.Equal(1, vba.Split(New String() {"Sub Click("}, StringSplitOptions.None).Length - 1)
        Assert.Equal(1, vba.Split(New String() {"Sub IsEnabled("}, StringSplitOptions.None).Length - 1)
        Assert.Contains("'Callback for b1 onAction", vba)
    End Sub

    <Fact>
    Public Sub J16_NoCallback_EmptyResult()
        ' A part with no callback attributes yields an empty string, not blank lines.
        Assert.Equal("", Generate("<ribbon><tabs><tab idMso=""TabHome"" visible=""false""/></tabs></ribbon>"))
    End Sub

End Class
