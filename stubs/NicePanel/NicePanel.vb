' Stand-in for the commercial PureComponents NicePanel control library, which no package registry
' serves: a plain Panel that paints its header and footer in the style's colours and fonts, closes
' or minimizes its form by the header buttons that are switched on, and moves its form when the
' header is dragged. It holds only the types and members that the program's designers set.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Enum ImageClipArt
    None
    Info
    MovementStaff
    DrumOcean
    OpenGroup
End Enum

Public Enum ContainerImageSize
    Small
    Regular
    Original
End Enum

Public Enum MouseMoveTarget
    Header
    Panel
    ParentForm
    TopParent
End Enum

Public Enum BorderStyle
    FlatSingle
    FlatBorder
    Solid3D
    Etched
End Enum

Public Enum CaptionAlign
    Left
    MiddleLeft
End Enum

Public Enum FillStyle
    Fade
    FromAbove
    ToBelow
    ToTop
    RadialFill
    HorizontalFading
    ForwardDiagonal
    Glass
    HorizontalGradient
    ToolStrip
    High
    MiddleToLow
End Enum

Public Enum Shape
    Rectangle
End Enum

''' <summary>
''' The height in pixels of a header or footer.
''' </summary>
Public Enum PanelHeaderSize
    Small = 20
    Regular = 24
    Large = 28
    Wide = 32
End Enum

Public Class HeaderImage
    Public Property ClipArt() As ImageClipArt
    Public Property Image() As Image
End Class

Public Class ContainerImage
    Inherits HeaderImage
    Public Property Alignment() As ContentAlignment
    Public Property Size() As ContainerImageSize
    Public Property Transparency() As Integer
End Class

Public Class ContainerStyle
    Public Property BackColor() As Color
    Public Property BaseColor() As Color
    Public Property BorderColor() As Color
    Public Property BorderStyle() As BorderStyle
    Public Property CaptionAlign() As CaptionAlign
    Public Property FadeColor() As Color
    Public Property FillStyle() As FillStyle
    Public Property FlashItemBackColor() As Color
    Public Property FocusItemBackColor() As Color
    Public Property Font() As Font
    Public Property ForeColor() As Color
    Public Property Shape() As Shape
End Class

Public Class PanelHeaderStyle
    Public Property BackColor() As Color
    Public Property ButtonColor() As Color
    Public Property FadeColor() As Color
    Public Property FillStyle() As FillStyle
    Public Property FlashBackColor() As Color
    Public Property FlashFadeColor() As Color
    Public Property FlashForeColor() As Color
    Public Property Font() As Font
    Public Property ForeColor() As Color
    Public Property Size() As PanelHeaderSize
End Class

Public Class PanelStyle
    Public Property ContainerStyle() As New ContainerStyle
    Public Property HeaderStyle() As New PanelHeaderStyle
    Public Property FooterStyle() As New PanelHeaderStyle
End Class

Public Class NicePanel
    Inherits Panel

    Private mDragFrom As Point
    Private mDragging As Boolean

    Public Property CloseButton() As Boolean
    Public Property MinimizeButton() As Boolean
    Public Property CollapseButton() As Boolean
    Public Property ContextMenuButton() As Boolean
    Public Property ContainerImage() As New ContainerImage
    Public Property HeaderImage() As New HeaderImage
    Public Property FooterImage() As New HeaderImage
    Public Property HeaderText() As String = ""
    Public Property FooterText() As String = ""
    Public Property FooterVisible() As Boolean = True
    Public Property OriginalFooterVisible() As Boolean
    Public Property IsExpanded() As Boolean = True
    Public Property OriginalHeight() As Integer
    Public Property Resizable() As Boolean
    Public Property ShowCaptions() As Boolean = True
    Public Property ShowDescriptions() As Boolean = True
    Public Property MouseMoveTarget() As MouseMoveTarget
    Public Property Style() As New PanelStyle

    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub

    ''' <summary>
    ''' Header button 0 is Close, button 1 Minimize, from the right.
    ''' </summary>
    Private Function ButtonBounds(ByVal index As Integer) As Rectangle
        Dim side As Integer = Style.HeaderStyle.Size - 8
        Return New Rectangle(Width - (side + 4) * (index + 1), 4, side, side)
    End Function

    ''' <summary>
    ''' The header button that is switched on at the location, or -1.
    ''' </summary>
    Private Function ButtonAt(ByVal location As Point) As Integer
        If CloseButton AndAlso ButtonBounds(0).Contains(location) Then Return 0
        If MinimizeButton AndAlso ButtonBounds(1).Contains(location) Then Return 1
        Return -1
    End Function

    ''' <summary>
    ''' Everything is painted as background, so transparent child controls show it too.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If Width <= 0 OrElse Height <= 0 Then Return
        Dim container As ContainerStyle = Style.ContainerStyle
        Dim header As Integer = Style.HeaderStyle.Size
        Dim footer As Integer = If(FooterVisible, CInt(Style.FooterStyle.Size), 0)

        FillBar(e.Graphics, ClientRectangle, container.BackColor, container.FadeColor)
        PaintBar(e.Graphics, New Rectangle(0, 0, Width, header), Style.HeaderStyle, HeaderImage.Image, HeaderText)
        PaintBar(e.Graphics, New Rectangle(0, Height - footer, Width, footer), Style.FooterStyle, FooterImage.Image, FooterText)
        If CloseButton Then PaintButton(e.Graphics, 0)
        If MinimizeButton Then PaintButton(e.Graphics, 1)
        ControlPaint.DrawBorder(e.Graphics, ClientRectangle, container.BorderColor, ButtonBorderStyle.Solid)
    End Sub

    Private Sub PaintButton(ByVal g As Graphics, ByVal index As Integer)
        Dim bounds As Rectangle = ButtonBounds(index)
        If bounds.Height <= 8 Then Return
        Using fill As New SolidBrush(Style.HeaderStyle.ButtonColor), pen As New Pen(Style.HeaderStyle.ForeColor, 2)
            g.FillRectangle(fill, bounds)
            bounds.Inflate(-4, -4)
            If index = 0 Then
                g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right, bounds.Bottom)
                g.DrawLine(pen, bounds.Left, bounds.Bottom, bounds.Right, bounds.Top)
            Else
                g.DrawLine(pen, bounds.Left, bounds.Bottom, bounds.Right, bounds.Bottom)
            End If
        End Using
    End Sub

    Private Shared Sub FillBar(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal fromColor As Color, ByVal toColor As Color)
        If bounds.Height <= 0 Then Return
        Using fill As New LinearGradientBrush(bounds, fromColor, toColor, LinearGradientMode.Vertical)
            g.FillRectangle(fill, bounds)
        End Using
    End Sub

    Private Sub PaintBar(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal style As PanelHeaderStyle, ByVal image As Image, ByVal text As String)
        If bounds.Height <= 0 Then Return
        FillBar(g, bounds, style.BackColor, style.FadeColor)
        Dim textLeft As Integer = 4
        If image IsNot Nothing Then
            g.DrawImage(image, 4, bounds.Top + (bounds.Height - image.Height) \ 2, image.Width, image.Height)
            textLeft += image.Width + 4
        End If
        TextRenderer.DrawText(g, text, If(style.Font, Font), New Rectangle(textLeft, bounds.Top, bounds.Width - textLeft, bounds.Height), style.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left AndAlso ButtonAt(e.Location) < 0 AndAlso (e.Y < Style.HeaderStyle.Size OrElse MouseMoveTarget = MouseMoveTarget.Panel) Then
            mDragFrom = e.Location
            mDragging = True
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If mDragging Then
            Dim target As Control = If(MouseMoveTarget = MouseMoveTarget.TopParent, TopLevelControl, FindForm())
            target.Location = New Point(target.Left + e.X - mDragFrom.X, target.Top + e.Y - mDragFrom.Y)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        mDragging = False
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Select Case ButtonAt(e.Location)
            Case 0
                FindForm().Close()
            Case 1
                FindForm().WindowState = FormWindowState.Minimized
        End Select
    End Sub
End Class
