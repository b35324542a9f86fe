' Stands in for the DockPanelSuite theme packages, which are not served, and for the
' DockPanel.Skin setter that DockPanelSuite 3.x dropped: a theme made from the DockPanelSkin that
' frmMain and frmDocumentParent build in their designers.

''' <summary>
''' Draws document and tool-window tabs with the skin's colours and font. Every other part comes
''' from the default theme that a new DockPanel carries.
''' </summary>
Public Class SkinTheme
    Inherits ThemeBase

    Public Sub New(ByVal skin As DockPanelSkin)
        Me.Skin = skin
        Using panel As New DockPanel
            Dim d As DockPanelExtender = panel.Theme.Extender
            Extender.AutoHideStripFactory = New HiddenAutoHideStripFactory(d.AutoHideStripFactory)
            Extender.AutoHideWindowFactory = d.AutoHideWindowFactory
            Extender.DockIndicatorFactory = d.DockIndicatorFactory
            Extender.DockOutlineFactory = d.DockOutlineFactory
            Extender.DockPaneCaptionFactory = d.DockPaneCaptionFactory
            Extender.DockPaneSplitterControlFactory = d.DockPaneSplitterControlFactory
            Extender.DockWindowFactory = d.DockWindowFactory
            Extender.PaneIndicatorFactory = d.PaneIndicatorFactory
            Extender.PanelIndicatorFactory = d.PanelIndicatorFactory
            Extender.WindowSplitterControlFactory = d.WindowSplitterControlFactory
        End Using
        Extender.DockPaneStripFactory = New StripFactory(skin.DockPaneStripSkin)
    End Sub

    ''' <summary>
    ''' The library lays the auto-hide strip over the whole panel and trims it to the panel's edges
    ''' with a Region. Mono ignores the Region of a child window, so the strip would cover the docked
    ''' tool windows; it draws no tabs in the default theme anyway, so it is hidden.
    ''' </summary>
    Private Class HiddenAutoHideStripFactory
        Implements DockPanelExtender.IAutoHideStripFactory

        Private ReadOnly _Default As DockPanelExtender.IAutoHideStripFactory

        Public Sub New(ByVal defaultFactory As DockPanelExtender.IAutoHideStripFactory)
            _Default = defaultFactory
        End Sub

        Public Function CreateAutoHideStrip(ByVal panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
            Dim strip As AutoHideStripBase = _Default.CreateAutoHideStrip(panel)
            strip.Visible = False
            Return strip
        End Function
    End Class

    Private Class StripFactory
        Implements DockPanelExtender.IDockPaneStripFactory

        Private ReadOnly _Skin As DockPaneStripSkin

        Public Sub New(ByVal skin As DockPaneStripSkin)
            _Skin = skin
        End Sub

        Public Function CreateDockPaneStrip(ByVal pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
            ' Mono puts an MDI parent's MdiClient above the dock panel, where Windows keeps it
            ' behind; the panel is brought back to the front when its first pane is made.
            pane.DockPanel.SendToBack()
            pane.DockPanel.BringToFront()
            Return New SkinPaneStrip(pane, _Skin)
        End Function
    End Class

    ''' <summary>
    ''' A row of tabs, one per content, each as wide as its TabText. Document tabs hang from the top
    ''' of the strip and tool-window tabs from its bottom; when the row is wider than the strip all
    ''' tabs share the width equally. A click selects a tab (DockPaneStripBase does that through
    ''' HitTest).
    ''' </summary>
    Private Class SkinPaneStrip
        Inherits DockPaneStripBase

        Private ReadOnly _Skin As DockPaneStripSkin

        Public Sub New(ByVal pane As DockPane, ByVal skin As DockPaneStripSkin)
            MyBase.New(pane)
            _Skin = skin
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Font = skin.TextFont
        End Sub

        Private ReadOnly Property _IsDocument() As Boolean
            Get
                Return Appearance = WeifenLuo.WinFormsUI.Docking.DockPane.AppearanceStyle.Document
            End Get
        End Property

        Private Function _TabRectangles() As List(Of Rectangle)
            Dim rects As New List(Of Rectangle)
            Dim y As Integer = If(_IsDocument, 2, 0)
            Dim x As Integer = 2
            For Each t As Tab In Tabs
                Dim w As Integer = TextRenderer.MeasureText(t.Content.DockHandler.TabText, Font).Width + 16
                rects.Add(New Rectangle(x, y, w, Height - 2))
                x += w
            Next
            If x > Width AndAlso rects.Count > 0 Then
                Dim w As Integer = Math.Max(1, (Width - 4) \ rects.Count)
                For i As Integer = 0 To rects.Count - 1
                    rects(i) = New Rectangle(2 + i * w, y, w, Height - 2)
                Next
            End If
            Return rects
        End Function

        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function

        Protected Overrides Sub EnsureTabVisible(ByVal content As IDockContent)
            Invalidate()
        End Sub

        Protected Overrides Function HitTest(ByVal point As Point) As Integer
            Return _TabRectangles().FindIndex(Function(r) r.Contains(point))
        End Function

        Protected Overrides Function GetTabBounds(ByVal tab As Tab) As Rectangle
            Return _TabRectangles()(Tabs.IndexOf(tab))
        End Function

        ''' <summary>
        ''' The outline shown while a content is dragged over this pane: the whole pane.
        ''' </summary>
        Public Overrides Function GetOutline(ByVal index As Integer) As GraphicsPath
            Dim path As New GraphicsPath
            path.AddRectangle(DockPane.RectangleToScreen(DockPane.ClientRectangle))
            Return path
        End Function

        ''' <summary>
        ''' Under Mono DockPanelSuite tracks no window focus, so a clicked tab would show its content
        ''' while DockPanel.ActiveDocument stayed on the old one. Resuming the panel's layout makes it
        ''' read the active document again from the panes. A middle click closes the tab, which can
        ''' take the pane and this strip away; under Mono a window gone while a button is down leaves
        ''' later clicks reaching no menu, so that close waits for the button's release.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Middle Then Exit Sub
            DockPane.DockPanel.SuspendLayout(True)
            MyBase.OnMouseDown(e)
            DockPane.DockPanel.ResumeLayout(True, True)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Middle Then BeginInvoke(New Action(Of MouseEventArgs)(AddressOf _CloseTab), e)
        End Sub

        Private Sub _CloseTab(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' A content shown in the pane (e.g. a document opened) becomes its active one; as after a
        ''' tab click, the panel then reads the active document again.
        ''' </summary>
        Protected Overrides Sub OnRefreshChanges()
            DockPane.DockPanel.SuspendLayout(True)
            DockPane.DockPanel.ResumeLayout(True, True)
            Invalidate()
        End Sub

        Private Shared Sub _Fill(ByVal g As Graphics, ByVal gradient As DockPanelGradient, ByVal r As Rectangle)
            If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
            Using b As New LinearGradientBrush(r, gradient.StartColor, gradient.EndColor, gradient.LinearGradientMode)
                g.FillRectangle(b, r)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim colours As DockPaneStripGradient = If(_IsDocument, _Skin.DocumentGradient, _Skin.ToolWindowGradient)
            _Fill(e.Graphics, colours.DockStripGradient, ClientRectangle)
            Dim rects As List(Of Rectangle) = _TabRectangles()
            For i As Integer = 0 To rects.Count - 1
                Dim content As IDockContent = Tabs(i).Content
                Dim tabColours As TabGradient = If(content Is DockPane.ActiveContent, colours.ActiveTabGradient, colours.InactiveTabGradient)
                _Fill(e.Graphics, tabColours, rects(i))
                e.Graphics.DrawRectangle(SystemPens.ControlDark, rects(i))
                TextRenderer.DrawText(e.Graphics, content.DockHandler.TabText, Font, rects(i), tabColours.TextColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
        End Sub
    End Class

End Class
