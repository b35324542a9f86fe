' Stands in for the GDRSolutions.Controls Toolbox, as frmToolbox uses it: captioned groups of
' items, drawn one under the other, that report the item under the last mouse-down.

''' <summary>
''' A scrolling panel that draws each group's caption on a GroupColor band with its items beneath.
''' The item under the mouse and the selected item are drawn in the hover and selected colours.
''' </summary>
Public Class Toolbox
    Inherits Panel

    Private _Selected As ToolboxItem
    Private _Hover As ToolboxItem

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public ReadOnly Property Groups() As New ToolboxGroupCollection

    Public Property GroupColor() As Color = SystemColors.Control
    Public Property ItemBorderColor() As Color = SystemColors.HotTrack
    Public Property MouseOverColor() As Color = SystemColors.GradientActiveCaption
    Public Property SelectedItemColor() As Color = SystemColors.GradientInactiveCaption
    Public Property SelectedMouseOverColor() As Color = SystemColors.ActiveCaption

    ''' <summary>
    ''' The item under the last mouse-down, or Nothing when that fell on a caption or on no row.
    ''' It is set before the MouseDown event is raised.
    ''' </summary>
    Public ReadOnly Property SelectedItem() As ToolboxItem
        Get
            Return _Selected
        End Get
    End Property

    ''' <summary>
    ''' One row per caption and per item, in content coordinates (before scrolling). The row
    ''' object is the ToolboxGroup or the ToolboxItem it shows.
    ''' </summary>
    Private Function _Rows() As List(Of KeyValuePair(Of Rectangle, Object))
        Dim rows As New List(Of KeyValuePair(Of Rectangle, Object))
        Dim height As Integer = Font.Height + 8
        Dim width As Integer = Math.Max(ClientSize.Width, AutoScrollMinSize.Width)
        Dim y As Integer = 0
        For Each g As ToolboxGroup In Groups
            rows.Add(New KeyValuePair(Of Rectangle, Object)(New Rectangle(0, y, width, height), g))
            y += height
            For Each item As ToolboxItem In g.Items
                rows.Add(New KeyValuePair(Of Rectangle, Object)(New Rectangle(0, y, width, height), item))
                y += height
            Next
        Next
        Return rows
    End Function

    Private Function _ItemAt(ByVal pt As Point) As ToolboxItem
        pt.Offset(-AutoScrollPosition.X, -AutoScrollPosition.Y)
        For Each row In _Rows()
            If row.Key.Contains(pt) Then Return TryCast(row.Value, ToolboxItem)
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rows As List(Of KeyValuePair(Of Rectangle, Object)) = _Rows()

        ' Groups and items may be added at any time, so the scroll height follows the rows here.
        Dim contentHeight As Integer = If(rows.Count = 0, 0, rows(rows.Count - 1).Key.Bottom)
        If AutoScrollMinSize.Height <> contentHeight Then AutoScrollMinSize = New Size(AutoScrollMinSize.Width, contentHeight)

        Using bold As New Font(Font, FontStyle.Bold)
            For Each row In rows
                Dim r As Rectangle = row.Key
                r.Offset(AutoScrollPosition)
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For

                If TypeOf row.Value Is ToolboxGroup Then
                    Using b As New SolidBrush(GroupColor)
                        e.Graphics.FillRectangle(b, r)
                    End Using
                    TextRenderer.DrawText(e.Graphics, DirectCast(row.Value, ToolboxGroup).Caption, bold, New Rectangle(r.X + 4, r.Y, r.Width - 8, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Else
                    Dim item As ToolboxItem = DirectCast(row.Value, ToolboxItem)
                    Dim back As Color = Color.Empty
                    If item Is _Selected Then
                        back = If(item Is _Hover, SelectedMouseOverColor, SelectedItemColor)
                    ElseIf item Is _Hover Then
                        back = MouseOverColor
                    End If
                    If Not back.IsEmpty Then
                        Dim box As New Rectangle(r.X + 2, r.Y + 1, r.Width - 5, r.Height - 3)
                        Using b As New SolidBrush(back)
                            e.Graphics.FillRectangle(b, box)
                        End Using
                        Using p As New Pen(ItemBorderColor)
                            e.Graphics.DrawRectangle(p, box)
                        End Using
                    End If
                    TextRenderer.DrawText(e.Graphics, item.Text, Font, New Rectangle(r.X + 16, r.Y, r.Width - 20, r.Height), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End If
            Next
        End Using
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        _Selected = _ItemAt(e.Location)
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        Dim item As ToolboxItem = _ItemAt(e.Location)
        If item IsNot _Hover Then
            _Hover = item
            Invalidate()
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        _Hover = Nothing
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

End Class

''' <summary>
''' The toolbox's groups, drawn in the order they were added.
''' </summary>
Public Class ToolboxGroupCollection
    Inherits ObjectModel.Collection(Of ToolboxGroup)

    ''' <summary>
    ''' The key is not used here: no caller looks a group up by it.
    ''' </summary>
    Public Overloads Sub Add(ByVal key As String, ByVal group As ToolboxGroup)
        Add(group)
    End Sub
End Class

Public Class ToolboxGroup
    Public Sub New(ByVal caption As String)
        Me.Caption = caption
    End Sub

    Public ReadOnly Property Caption() As String
    Public ReadOnly Property Items() As New List(Of ToolboxItem)
End Class

''' <summary>
''' One row of a group. The image index and the ToolboxType are taken but not used: the toolbox
''' has no image list, and its callers drag text rather than controls.
''' </summary>
Public Class ToolboxItem
    Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal type As ToolboxType)
        Me.Text = text
    End Sub

    Public ReadOnly Property Text() As String
    Public Property Tag() As Object
End Class

Public Class ToolboxType
    Public Sub New(ByVal type As Type, ByVal width As Integer, ByVal height As Integer)
    End Sub
End Class
