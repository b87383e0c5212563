' Stand-in for the Ascend gradient controls, written for SelviTra's build and tests: each control
' paints its gradient, image, text and border, and the navigation button its Active and highlight
' colours.
Imports System.Drawing.Drawing2D

Namespace Ascend.Windows.Forms

    Public Enum RenderMode
        Classic
        Highlight
    End Enum

    ''' <summary>
    ''' What the three controls share. Defaults differ from what the wrappers' designer files set.
    ''' </summary>
    Public MustInherit Class GradientControl
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property GradientHighColor As Color = SystemColors.ControlLightLight
        Public Property GradientLowColor As Color = SystemColors.ControlDark
        Public Property GradientMode As LinearGradientMode = LinearGradientMode.Vertical
        Public Property Alpha As Integer = 255
        Public Property CornerRadius As CornerRadius
        Public Property RenderMode As RenderMode = RenderMode.Highlight
        Public Property AntiAlias As Boolean
        Public Property TextAlign As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment = ContentAlignment.TopLeft
        Public Property ImageList As ImageList
        Public Property ImageIndex As Integer = -1
        Public Property ImageKey As String = ""
        Public Property Border As New Border(1)
        Public Property BorderColor As New BorderColor(Color.Black)

        ''' <summary>
        ''' The high and low colours of the gradient as it is painted now.
        ''' </summary>
        Protected Overridable Function GradientColors() As Color()
            Return New Color() {GradientHighColor, GradientLowColor}
        End Function

        ''' <summary>
        ''' Image, else ImageList's image by ImageIndex, else by ImageKey.
        ''' </summary>
        Private Function ShownImage() As Image
            If Image IsNot Nothing OrElse ImageList Is Nothing Then Return Image
            If ImageIndex >= 0 AndAlso ImageIndex < ImageList.Images.Count Then Return ImageList.Images(ImageIndex)
            If ImageList.Images.ContainsKey(ImageKey) Then Return ImageList.Images(ImageKey)
            Return Nothing
        End Function

        ''' <summary>
        ''' Near, Center or Far along one axis of a ContentAlignment, given the bits of that axis's
        ''' centre and far values.
        ''' </summary>
        Private Shared Function Along(ByVal align As ContentAlignment, ByVal centre As Integer, ByVal far As Integer) As StringAlignment
            If (align And centre) <> 0 Then Return StringAlignment.Center
            If (align And far) <> 0 Then Return StringAlignment.Far
            Return StringAlignment.Near
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = ClientRectangle
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return
            If AntiAlias Then
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            End If

            Dim colors As Color() = GradientColors()
            Using brush As New LinearGradientBrush(bounds, Color.FromArgb(Alpha, colors(0)), Color.FromArgb(Alpha, colors(1)), GradientMode)
                g.FillRectangle(brush, bounds)
            End Using

            Dim picture As Image = ShownImage()
            If picture IsNot Nothing Then
                Dim x As Integer = Along(ImageAlign, &H222, &H444) * (Width - picture.Width) \ 2
                Dim y As Integer = Along(ImageAlign, &H70, &H700) * (Height - picture.Height) \ 2
                g.DrawImage(picture, x, y, picture.Width, picture.Height)
            End If

            Using format As New StringFormat(), brush As New SolidBrush(ForeColor)
                format.Alignment = Along(TextAlign, &H222, &H444)
                format.LineAlignment = Along(TextAlign, &H70, &H700)
                g.DrawString(Text, Font, brush, bounds, format)
            End Using

            If Border.Width > 0 Then
                Using pen As New Pen(BorderColor.Color, Border.Width)
                    pen.Alignment = PenAlignment.Inset
                    g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub
    End Class

    Public Class GradientPanel
        Inherits GradientControl
    End Class

    Public Class GradientCaption
        Inherits GradientControl
    End Class

    ''' <summary>
    ''' Paints the Active colours while Active, else HighlightGradientLowColor while the pointer is
    ''' over it in RenderMode.Highlight; a click makes it Active when ActiveOnClick.
    ''' </summary>
    Public Class GradientNavigationButton
        Inherits GradientControl

        Private _active As Boolean
        Private _pointerOver As Boolean

        Public Sub New()
            RenderMode = RenderMode.Classic
        End Sub

        Public Property ActiveOnClick As Boolean = True
        Public Property ActiveGradientHighColor As Color = Color.LightYellow
        Public Property ActiveGradientLowColor As Color = Color.Gold
        Public Property HighlightGradientLowColor As Color = Color.LightSkyBlue

        Public Property Active As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                _active = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Function GradientColors() As Color()
            If Active Then Return New Color() {ActiveGradientHighColor, ActiveGradientLowColor}
            If _pointerOver AndAlso RenderMode = RenderMode.Highlight Then Return New Color() {GradientHighColor, HighlightGradientLowColor}
            Return MyBase.GradientColors()
        End Function

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _pointerOver = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _pointerOver = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If ActiveOnClick Then Active = True
            MyBase.OnClick(e)
        End Sub
    End Class

End Namespace
