' STAND-IN for DockPanelSuite's VS2012 light theme, which is not served for DockPanelSuite 3.1.1:
' a plain theme whose extender sets every factory the dock panel asks for. Document tabs and
' captions are drawn flat; enough to show documents and switch between them.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace WeifenLuo.WinFormsUI.Docking

    Public Class VS2012LightTheme
        Inherits ThemeBase

        Public Sub New()
            Skin = New DockPanelSkin
            With Extender
                .DockWindowFactory = New Factory
                .DockPaneStripFactory = New Factory
                .DockPaneCaptionFactory = New Factory
                .AutoHideStripFactory = New Factory
                .AutoHideWindowFactory = New Factory
                .WindowSplitterControlFactory = New Factory
                .DockPaneSplitterControlFactory = New Factory
                .DockOutlineFactory = New Factory
                .DockIndicatorFactory = New Factory
                .PaneIndicatorFactory = New Factory
                .PanelIndicatorFactory = New Factory
            End With
        End Sub

        Private Class Factory
            Implements DockPanelExtender.IDockWindowFactory, DockPanelExtender.IDockPaneStripFactory, DockPanelExtender.IDockPaneCaptionFactory,
                DockPanelExtender.IAutoHideStripFactory, DockPanelExtender.IAutoHideWindowFactory, DockPanelExtender.IWindowSplitterControlFactory,
                DockPanelExtender.IDockPaneSplitterControlFactory, DockPanelExtender.IDockOutlineFactory, DockPanelExtender.IDockIndicatorFactory,
                DockPanelExtender.IPaneIndicatorFactory, DockPanelExtender.IPanelIndicatorFactory

            Public Function CreateDockWindow(dockPanel As DockPanel, dockState As DockState) As DockWindow Implements DockPanelExtender.IDockWindowFactory.CreateDockWindow
                Return New FlatDockWindow(dockPanel, dockState)
            End Function
            Public Function CreateDockPaneStrip(pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
                Return New FlatStrip(pane)
            End Function
            Public Function CreateDockPaneCaption(pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
                Return New FlatCaption(pane)
            End Function
            Public Function CreateAutoHideStrip(panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
                Return New FlatAutoHideStrip(panel)
            End Function
            Public Function CreateAutoHideWindow(panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
                Return New DockPanel.AutoHideWindowControl(panel)
            End Function
            Public Function CreateSplitterControl(host As ISplitterHost) As SplitterBase Implements DockPanelExtender.IWindowSplitterControlFactory.CreateSplitterControl
                Return New SplitterBase
            End Function
            Public Function CreateSplitterControl(pane As DockPane) As DockPane.SplitterControlBase Implements DockPanelExtender.IDockPaneSplitterControlFactory.CreateSplitterControl
                Return New DockPane.SplitterControlBase(pane)
            End Function
            Public Function CreateDockOutline() As DockOutlineBase Implements DockPanelExtender.IDockOutlineFactory.CreateDockOutline
                Return New FlatOutline
            End Function
            Public Function CreateDockIndicator(handler As DockPanel.DockDragHandler) As DockPanel.DockDragHandler.DockIndicator Implements DockPanelExtender.IDockIndicatorFactory.CreateDockIndicator
                Return New DockPanel.DockDragHandler.DockIndicator(handler)
            End Function
            Public Function CreatePaneIndicator(theme As ThemeBase) As DockPanel.IPaneIndicator Implements DockPanelExtender.IPaneIndicatorFactory.CreatePaneIndicator
                ' No Status is set, so it keeps DockStyle.None and HitTest always returns None;
                ' dropping onto a pane therefore never docks, unlike the library's pane indicator,
                ' which reports Fill, Left, Right, Top or Bottom by the part under the cursor.
                Return New Indicator
            End Function
            Public Function CreatePanelIndicator(style As DockStyle, theme As ThemeBase) As DockPanel.IPanelIndicator Implements DockPanelExtender.IPanelIndicatorFactory.CreatePanelIndicator
                Return New Indicator With {.Status = style}
            End Function
        End Class

        ''' <summary>A plain square marking where a dragged pane would dock.</summary>
        Private Class Indicator
            Inherits PictureBox
            Implements DockPanel.IPaneIndicator, DockPanel.IPanelIndicator

            Public Sub New()
                Size = New Size(24, 24)
                BackColor = Color.SteelBlue
            End Sub

            Public Property Status As DockStyle Implements DockPanel.IHitTest.Status

            Public Function HitTest(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
                Return If(Visible AndAlso Bounds.Contains(Parent.PointToClient(pt)), Status, DockStyle.None)
            End Function

            Public Property IndicatorLocation As Point Implements DockPanel.IPaneIndicator.Location, DockPanel.IPanelIndicator.Location
                Get
                    Return Location
                End Get
                Set(value As Point)
                    Location = value
                End Set
            End Property

            Public Property IndicatorVisible As Boolean Implements DockPanel.IPaneIndicator.Visible, DockPanel.IPanelIndicator.Visible
                Get
                    Return Visible
                End Get
                Set(value As Boolean)
                    Visible = value
                End Set
            End Property

            Public ReadOnly Property IndicatorLeft As Integer Implements DockPanel.IPaneIndicator.Left
                Get
                    Return Left
                End Get
            End Property

            Public ReadOnly Property IndicatorTop As Integer Implements DockPanel.IPaneIndicator.Top
                Get
                    Return Top
                End Get
            End Property

            Public ReadOnly Property IndicatorRight As Integer Implements DockPanel.IPaneIndicator.Right
                Get
                    Return Right
                End Get
            End Property

            Public ReadOnly Property IndicatorBottom As Integer Implements DockPanel.IPaneIndicator.Bottom
                Get
                    Return Bottom
                End Get
            End Property

            Public ReadOnly Property IndicatorClientRectangle As Rectangle Implements DockPanel.IPaneIndicator.ClientRectangle
                Get
                    Return ClientRectangle
                End Get
            End Property

            Public ReadOnly Property IndicatorBounds As Rectangle Implements DockPanel.IPanelIndicator.Bounds
                Get
                    Return Bounds
                End Get
            End Property

            Public ReadOnly Property IndicatorWidth As Integer Implements DockPanel.IPaneIndicator.Width, DockPanel.IPanelIndicator.Width
                Get
                    Return Width
                End Get
            End Property

            Public ReadOnly Property IndicatorHeight As Integer Implements DockPanel.IPaneIndicator.Height, DockPanel.IPanelIndicator.Height
                Get
                    Return Height
                End Get
            End Property

            Public ReadOnly Property DisplayingGraphicsPath As GraphicsPath Implements DockPanel.IPaneIndicator.DisplayingGraphicsPath
                Get
                    Dim Path As New GraphicsPath
                    Path.AddRectangle(ClientRectangle)
                    Return Path
                End Get
            End Property
        End Class

        Private Class FlatDockWindow
            Inherits DockWindow
            Public Sub New(dockPanel As DockPanel, dockState As DockState)
                MyBase.New(dockPanel, dockState)
            End Sub
        End Class

        ''' <summary>One flat tab per document, each as wide as its text.</summary>
        Private Class FlatStrip
            Inherits DockPaneStripBase

            Public Sub New(pane As DockPane)
                MyBase.New(pane)
                SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 8
            End Function

            ''' <summary>
            ''' Does nothing in this stub, so tabs laid out past the strip's right edge are never
            ''' brought into view, unlike the library's strip, which brings the tab into view.
            ''' </summary>
            Protected Overrides Sub EnsureTabVisible(content As IDockContent)
            End Sub

            Protected Overrides Sub OnRefreshChanges()
                Invalidate()
            End Sub

            Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
                Dim X As Integer = 0
                For Each T As Tab In Tabs
                    Dim W As Integer = TextRenderer.MeasureText(T.Content.DockHandler.TabText, Font).Width + 16
                    If T Is tab Then Return New Rectangle(X, 0, W, Height)
                    X += W
                Next
                Return Rectangle.Empty
            End Function

            Protected Overrides Function HitTest(point As Point) As Integer
                For i As Integer = 0 To Tabs.Count - 1
                    If GetTabBounds(Tabs(i)).Contains(point) Then Return i
                Next
                Return -1
            End Function

            Public Overrides Function GetOutline(index As Integer) As GraphicsPath
                Dim Path As New GraphicsPath
                Path.AddRectangle(RectangleToScreen(GetTabBounds(Tabs(index))))
                Return Path
            End Function

            ''' <summary>
            ''' Only a filled box and text are drawn, with no close button or icon, unlike the
            ''' library's VS2012 document tabs.
            ''' </summary>
            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                e.Graphics.Clear(SystemColors.Control)
                For Each T As Tab In Tabs
                    Dim Bounds As Rectangle = GetTabBounds(T)
                    Dim Active As Boolean = T.Content Is DockPane.ActiveContent
                    e.Graphics.FillRectangle(If(Active, Brushes.SteelBlue, SystemBrushes.ControlLight), Bounds)
                    TextRenderer.DrawText(e.Graphics, T.Content.DockHandler.TabText, Font, Bounds, If(Active, Color.White, Color.Black))
                Next
            End Sub
        End Class

        Private Class FlatCaption
            Inherits DockPaneCaptionBase
            Public Sub New(pane As DockPane)
                MyBase.New(pane)
            End Sub
            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 6
            End Function
            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                e.Graphics.Clear(SystemColors.ActiveCaption)
                ' Only the active content's title is drawn; the library's caption also has close
                ' and auto-hide buttons.
                If DockPane.ActiveContent IsNot Nothing Then TextRenderer.DrawText(e.Graphics, DockPane.ActiveContent.DockHandler.TabText, Font, ClientRectangle, SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter)
            End Sub
        End Class

        Private Class FlatAutoHideStrip
            Inherits AutoHideStripBase
            Public Sub New(panel As DockPanel)
                MyBase.New(panel)
            End Sub
            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 6
            End Function
            ''' <summary>
            ''' With no tab bounds, no hit and no painting override, auto-hidden windows get no
            ''' clickable tab, unlike the library's strip, which draws one for each auto-hidden
            ''' window.
            ''' </summary>
            Protected Overrides Function HitTest(point As Point) As IDockContent
                Return Nothing
            End Function
            Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
                Return Rectangle.Empty
            End Function
        End Class

        Private Class FlatOutline
            Inherits DockOutlineBase
            ''' <summary>
            ''' Both are empty, so no outline previews where a dragged window will land, while the
            ''' library's outline is shown during the drag.
            ''' </summary>
            Protected Overrides Sub OnShow()
            End Sub
            Protected Overrides Sub OnClose()
            End Sub
        End Class
    End Class

End Namespace
