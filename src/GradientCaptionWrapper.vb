''' <summary>
''' Wraps an inner gradient caption control, GradientCaption1, and exposes its appearance settings
''' as properties that read and write straight through to it. Mouse events from the inner control
''' are re-raised with the same sender and arguments, so callers can subscribe to the wrapper
''' instead. On top of that, each mouse move is hit-tested against the caption's image. Two flags
''' make MouseImageEnter and MouseImageLeave fire once per crossing rather than on every move.
''' MouseImageClick fires only when a click lands inside that same image area.
''' </summary>
Public Class GradientCaptionWrapper

    ''' <summary>
    ''' These re-raise the inner control's events unchanged, so the sender is the inner caption
    ''' control, not the wrapper.
    ''' </summary>
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' MouseOverImage fires on every mouse move with the current hit-test result, while
    ''' MouseImageEnter and MouseImageLeave fire only when that result changes.
    ''' </summary>
    Public Event MouseOverImage(ByVal isOverImage As Boolean)
    Public Event MouseImageClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseImageEnter()
    Public Event MouseImageLeave()

    ''' <summary>
    ''' The enter flag is True while the pointer is counted as over the image. The leave flag stops
    ''' repeated off-image moves from running the leave branch again, and it is cleared again on
    ''' each entry.
    ''' </summary>
    Private _MouseImageEnterReported As Boolean = False
    Private _MouseImageLeaveReported As Boolean = False

    ''' <summary>
    ''' Each property below only forwards to the inner caption, so any limits or validation on the
    ''' value come from that control.
    ''' </summary>
    Public Property AntiAlias() As Boolean
        Get
            Return GradientCaption1.AntiAlias
        End Get
        Set(ByVal value As Boolean)
            GradientCaption1.AntiAlias = value
        End Set
    End Property

    ''' <summary>
    ''' TextFont and Font are two names for the same inner font, so setting either changes both.
    ''' </summary>
    Public Overloads Property TextFont() As System.Drawing.Font
        Get
            Return GradientCaption1.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            GradientCaption1.Font = value
        End Set
    End Property

    Public Overloads Property Font() As System.Drawing.Font
        Get
            Return GradientCaption1.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            GradientCaption1.Font = value
        End Set
    End Property


    Public Property GradientHighColor() As System.Drawing.Color
        Get
            Return GradientCaption1.GradientHighColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            GradientCaption1.GradientHighColor = value
        End Set
    End Property

    Public Property GradientLowColor() As System.Drawing.Color
        Get
            Return GradientCaption1.GradientLowColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            GradientCaption1.GradientLowColor = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return GradientCaption1.Text
        End Get
        Set(ByVal value As String)
            GradientCaption1.Text = value
        End Set
    End Property

    Public Property TextAlign() As System.Drawing.ContentAlignment
        Get
            Return GradientCaption1.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            GradientCaption1.TextAlign = value
        End Set
    End Property

    Public Property RenderMode() As Ascend.Windows.Forms.RenderMode
        Get
            Return GradientCaption1.RenderMode
        End Get
        Set(ByVal value As Ascend.Windows.Forms.RenderMode)
            GradientCaption1.RenderMode = value
        End Set
    End Property

    Public Property GradientMode() As System.Drawing.Drawing2D.LinearGradientMode
        Get
            Return GradientCaption1.GradientMode
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.LinearGradientMode)
            GradientCaption1.GradientMode = value
        End Set
    End Property

    Public Property Alpha() As Integer
        Get
            Return GradientCaption1.Alpha
        End Get
        Set(ByVal value As Integer)
            GradientCaption1.Alpha = value
        End Set
    End Property

    Public Property CornerRadius() As Ascend.CornerRadius
        Get
            Return GradientCaption1.CornerRadius
        End Get
        Set(ByVal value As Ascend.CornerRadius)
            GradientCaption1.CornerRadius = value
        End Set
    End Property

    Public Property Image() As System.Drawing.Image
        Get
            Return GradientCaption1.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            GradientCaption1.Image = value
        End Set
    End Property

    Public Property ImageAlign() As System.Drawing.ContentAlignment
        Get
            Return GradientCaption1.ImageAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            GradientCaption1.ImageAlign = value
        End Set
    End Property

    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return GradientCaption1.ImageList
        End Get
        Set(ByVal value As System.Windows.Forms.ImageList)
            GradientCaption1.ImageList = value
        End Set
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return GradientCaption1.ImageIndex
        End Get
        Set(ByVal value As Integer)
            GradientCaption1.ImageIndex = value
        End Set
    End Property

    Public Property ImageKey() As String
        Get
            Return GradientCaption1.ImageKey
        End Get
        Set(ByVal value As String)
            GradientCaption1.ImageKey = value
        End Set
    End Property

    ''' <summary>
    ''' TextColor maps onto the inner control's ForeColor, just as Caption maps onto its Text.
    ''' </summary>
    Public Property TextColor() As System.Drawing.Color
        Get
            Return GradientCaption1.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            GradientCaption1.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' The click's arguments go to the same hit test used for mouse moves, so a click counts as an
    ''' image click only inside that computed area.
    ''' </summary>
    Private Sub GradientCaption1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientCaption1.Click
        If IsMouseOnImage(e) Then
            RaiseEvent MouseImageClick(sender, e)
        End If
    End Sub

    Private Sub GradientCaption1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientCaption1.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub

    Private Sub GradientCaption1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientCaption1.MouseEnter
        RaiseEvent MouseEnter(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving the control while over the image would otherwise never produce an off-image move, so
    ''' the pending MouseImageLeave is raised here before MouseLeave.
    ''' </summary>
    Private Sub GradientCaption1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientCaption1.MouseLeave
        If _MouseImageEnterReported Then
            _MouseImageEnterReported = False
            RaiseEvent MouseImageLeave()
        End If

        RaiseEvent MouseLeave(sender, e)
    End Sub

    ''' <summary>
    ''' Returns False whenever there is no image. Otherwise the hit box is the image's own bounds,
    ''' moved down only when ImageAlign is MiddleLeft.
    ''' </summary>
    Public Function IsMouseOnImage(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim ret As Boolean = False

        If GradientCaption1.Image IsNot Nothing Then
            Dim gu As New System.Drawing.GraphicsUnit
            ' GetBounds gives the image's own rectangle and size, not where the caption draws it,
            ' so the box starts at the image's own left and top.
            Dim m As System.Drawing.RectangleF = GradientCaption1.Image.GetBounds(gu)

            Dim imgT As Integer = m.Top
            ' Vertical centring uses the wrapper's height, not the inner control's. For example,
            ' with Height 40 and a 16-pixel-tall image at top 0, imgT becomes 0 + (20 - 8) = 12,
            ' so Y from 12 to 28 counts as on the image.
            If (ImageAlign = Drawing.ContentAlignment.MiddleLeft) Then
                imgT = imgT + (Me.Height / 2 - m.Height / 2)
            End If

            ' Both edges are inclusive, so a point exactly on the right or bottom border still
            ' hits.
            If (e.X >= m.Left And e.X <= m.Left + m.Width) And (e.Y >= imgT And e.Y <= (imgT + m.Height)) Then
                ret = True
            Else
                ret = False
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Starting with both flags False, a first move off the image only sets the leave flag. Moving
    ''' onto the image raises MouseImageEnter once, and later moves over it raise nothing more. The
    ''' next move off raises MouseImageLeave once.
    ''' </summary>
    Private Sub GradientCaption1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientCaption1.MouseMove
        Dim isOverImage As Boolean = IsMouseOnImage(e)

        If (isOverImage And Not _MouseImageEnterReported) Then
            _MouseImageEnterReported = True
            _MouseImageLeaveReported = False

            RaiseEvent MouseImageEnter()
        End If

        ' MouseImageLeave is raised only if an enter was reported first, so no leave is sent
        ' without a matching enter.
        If (Not isOverImage And Not _MouseImageLeaveReported) Then
            _MouseImageLeaveReported = True
            If _MouseImageEnterReported Then
                _MouseImageEnterReported = False
                RaiseEvent MouseImageLeave()
            End If
        End If

        ' These two are raised last, so handlers for them see the flags already updated for this
        ' move.
        RaiseEvent MouseOverImage(isOverImage)
        RaiseEvent MouseMove(sender, e)
    End Sub

    Private Sub GradientCaption1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientCaption1.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

End Class
