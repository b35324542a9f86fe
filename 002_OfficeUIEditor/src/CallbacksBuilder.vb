''' <summary>
''' Writes VBA stubs for the callbacks that a customUI document names.
''' </summary>
Module CallbacksBuilder

    ''' <summary>
    ''' Builds one VBA Sub for each callback name in the document, in document order. A name used
    ''' by several attributes is written once, with the parameters of its first use.
    ''' </summary>
    ''' <param name="doc">customUI XML.</param>
    ''' <returns>The VBA code, empty when the document names no callback.</returns>
    Friend Function GenerateCallback(ByVal doc As XmlDocument) As System.Text.StringBuilder
        Dim sb As New System.Text.StringBuilder()
        Dim written As New List(Of String)

        For Each element As XmlElement In doc.GetElementsByTagName("*")
            For Each attribute As XmlAttribute In element.Attributes
                Dim parameters As String = _Parameters(element.LocalName, attribute.LocalName)

                If parameters IsNot Nothing AndAlso Not written.Contains(attribute.Value) Then
                    written.Add(attribute.Value)
                    sb.AppendLine(String.Format("'Callback for {0} {1}", _ElementID(element), attribute.LocalName))
                    sb.AppendLine(String.Format("Sub {0}({1})", attribute.Value, parameters))
                    sb.AppendLine("End Sub")
                    sb.AppendLine()
                End If
            Next
        Next

        Return sb
    End Function

    ''' <summary>
    ''' The element's id, idMso or idQ, or its name when it has none (customUI, backstage).
    ''' </summary>
    Private Function _ElementID(ByVal element As XmlElement) As String
        For Each name As String In New String() {"id", "idMso", "idQ"}
            If element.HasAttribute(name) Then Return element.GetAttribute(name)
        Next
        Return element.LocalName
    End Function

    ''' <summary>
    ''' The VBA parameter list that Office passes to the callback attribute on that element, or
    ''' Nothing when the attribute is no callback.
    ''' </summary>
    Private Function _Parameters(ByVal element As String, ByVal attribute As String) As String
        Select Case attribute
            Case "onLoad"
                Return "ribbon As IRibbonUI"
            Case "loadImage"
                Return "imageId As String, ByRef image"
            Case "onShow", "onHide"
                Return "contextObject As Object"
            Case "onChange"
                Return "control As IRibbonControl, text As String"
            Case "onAction"
                Select Case element
                    Case "checkBox", "toggleButton"
                        Return "control As IRibbonControl, pressed As Boolean"
                    Case "dropDown", "gallery", "radioGroup"
                        Return "control As IRibbonControl, id As String, index As Integer"
                    Case "command"
                        Return "control As IRibbonControl, ByRef cancelDefault"
                    Case Else
                        Return "control As IRibbonControl"
                End Select
            Case "getItemLabel", "getItemID", "getItemImage", "getItemScreentip", "getItemSupertip"
                Return "control As IRibbonControl, index As Integer, ByRef returnedVal"
        End Select

        If attribute.StartsWith("get") Then Return "control As IRibbonControl, ByRef returnedVal"
        Return Nothing
    End Function

End Module
