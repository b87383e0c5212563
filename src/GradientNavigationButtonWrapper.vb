' Wraps one gradient navigation button so that a form sees a single control with a flat set of
' appearance properties and its own mouse events. Every property getter and setter forwards
' straight to the inner button and keeps no copy of the value. The inner button's mouse events are
' caught through Handles clauses and re-raised, and MouseClick is passed on only for the left
' button. MouseMove also tests the pointer against the image area and keeps two flags so that
' MouseImageEnter and MouseImageLeave fire once per crossing. MouseLeave closes any image visit
' that is still open.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports Ascend.Windows.Forms
''' <summary>
''' DefaultEvent makes the designer create a MouseClick handler when the wrapper is double-clicked,
''' which ties that handler to the re-raised left-button click.
''' </summary>
<DefaultEvent("MouseClick")> Public Class GradientNavigationButtonWrapper

    'Re-fire events
    Public Event MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised on every MouseMove with the result of IsMouseOnImage, unlike MouseImageEnter and
    ''' MouseImageLeave, which fire only when the pointer crosses the image edge.
    ''' </summary>
    Public Event MouseOverImage(ByVal isOverImage As Boolean)
    Public Event MouseImageClick(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseImageEnter()
    Public Event MouseImageLeave()

    ''' <summary>
    ''' True from the MouseImageEnter that opens an image visit until the matching MouseImageLeave,
    ''' so each leave is paired with an earlier enter.
    ''' </summary>
    Private _MouseImageEnterReported As Boolean = False
    ''' <summary>
    ''' Set by the first move outside the image and cleared by the next enter, so later moves
    ''' outside the image do nothing after the first one.
    ''' </summary>
    Private _MouseImageLeaveReported As Boolean = False

    Public Property Active As Boolean
        Get
            Return GradientNavigationButtonControl.Active
        End Get
        Set(ByVal value As Boolean)
            GradientNavigationButtonControl.Active = value
        End Set
    End Property
    ''' <summary>
    ''' TextFont and Font read and write the same inner Font, so a change made through either one
    ''' shows in both.
    ''' </summary>
    Public Property TextFont() As Font
        Get
            Return GradientNavigationButtonControl.Font
        End Get
        Set(ByVal value As Font)
            GradientNavigationButtonControl.Font = value
        End Set
    End Property
    ''' <summary>
    ''' Overloads hides the inherited Font by name, so setting Font on the wrapper styles the inner
    ''' button rather than the wrapper.
    ''' </summary>
    Public Overloads Property Font() As Font
        Get
            Return GradientNavigationButtonControl.Font
        End Get
        Set(ByVal value As Font)
            GradientNavigationButtonControl.Font = value
        End Set
    End Property
    Public Property ActiveGradientHighColor() As Color
        Get
            Return GradientNavigationButtonControl.ActiveGradientHighColor
        End Get
        Set(ByVal value As Color)
            GradientNavigationButtonControl.ActiveGradientHighColor = value
        End Set
    End Property
    Public Property ActiveGradientLowColor() As Color
        Get
            Return GradientNavigationButtonControl.ActiveGradientLowColor
        End Get
        Set(ByVal value As Color)
            GradientNavigationButtonControl.ActiveGradientLowColor = value
        End Set
    End Property

    Public Property GradientHighColor() As Color
        Get
            Return GradientNavigationButtonControl.GradientHighColor
        End Get
        Set(ByVal value As Color)
            GradientNavigationButtonControl.GradientHighColor = value
        End Set
    End Property
    Public Property GradientLowColor() As Color
        Get
            Return GradientNavigationButtonControl.GradientLowColor
        End Get
        Set(ByVal value As Color)
            GradientNavigationButtonControl.GradientLowColor = value
        End Set
    End Property

    ''' <summary>
    ''' The label text is stored in the inner button's Text, and this wrapper exposes it under the
    ''' name Caption.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return GradientNavigationButtonControl.Text
        End Get
        Set(ByVal value As String)
            GradientNavigationButtonControl.Text = value
        End Set
    End Property

    Public Property TextAlign() As ContentAlignment
        Get
            Return GradientNavigationButtonControl.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            GradientNavigationButtonControl.TextAlign = value
        End Set
    End Property

    Public Property RenderMode() As RenderMode
        Get
            Return GradientNavigationButtonControl.RenderMode
        End Get
        Set(ByVal value As RenderMode)
            GradientNavigationButtonControl.RenderMode = value
        End Set
    End Property

    Public Property GradientMode() As Drawing2D.LinearGradientMode
        Get
            Return GradientNavigationButtonControl.GradientMode
        End Get
        Set(ByVal value As Drawing2D.LinearGradientMode)
            GradientNavigationButtonControl.GradientMode = value
        End Set
    End Property

    ''' <summary>
    ''' Alpha is passed through without a range check, so the inner button's own handling of
    ''' out-of-range values applies unchanged.
    ''' </summary>
    Public Property Alpha() As Integer
        Get
            Return GradientNavigationButtonControl.Alpha
        End Get
        Set(ByVal value As Integer)
            GradientNavigationButtonControl.Alpha = value
        End Set
    End Property

    Public Property CornerRadius() As Ascend.CornerRadius
        Get
            Return GradientNavigationButtonControl.CornerRadius
        End Get
        Set(ByVal value As Ascend.CornerRadius)
            GradientNavigationButtonControl.CornerRadius = value
        End Set
    End Property

    Public Property AntiAlias() As Boolean
        Get
            Return GradientNavigationButtonControl.AntiAlias
        End Get
        Set(ByVal value As Boolean)
            GradientNavigationButtonControl.AntiAlias = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return GradientNavigationButtonControl.Image
        End Get
        Set(ByVal value As Image)
            GradientNavigationButtonControl.Image = value
        End Set
    End Property

    Public Property ImageAlign() As ContentAlignment
        Get
            Return GradientNavigationButtonControl.ImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            GradientNavigationButtonControl.ImageAlign = value
        End Set
    End Property

    Public Property ImageList() As ImageList
        Get
            Return GradientNavigationButtonControl.ImageList
        End Get
        Set(ByVal value As ImageList)
            GradientNavigationButtonControl.ImageList = value
        End Set
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return GradientNavigationButtonControl.ImageIndex
        End Get
        Set(ByVal value As Integer)
            GradientNavigationButtonControl.ImageIndex = value
        End Set
    End Property

    Public Property ImageKey() As String
        Get
            Return GradientNavigationButtonControl.ImageKey
        End Get
        Set(ByVal value As String)
            GradientNavigationButtonControl.ImageKey = value
        End Set
    End Property

    ''' <summary>
    ''' Maps to the inner button's ForeColor, which is the colour of its caption text.
    ''' </summary>
    Public Property TextColor() As Color
        Get
            Return GradientNavigationButtonControl.ForeColor
        End Get
        Set(value As Color)
            GradientNavigationButtonControl.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Handles the plain Click and casts its arguments to MouseEventArgs so the click position can
    ''' be tested. For a click on the image, MouseImageClick can fire alongside MouseClick, because
    ''' this handler applies no button filter of its own.
    ''' </summary>
    Private Sub GradientNavigationButtonControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientNavigationButtonControl.Click

        If IsMouseOnImage(CType(e, MouseEventArgs)) Then
            RaiseEvent MouseImageClick(sender, CType(e, MouseEventArgs))
        End If

    End Sub
    Private Sub GradientNavigationButtonControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientNavigationButtonControl.MouseClick
        ' Only left-button clicks are passed on, so right and middle clicks on the button raise no
        ' MouseClick from the wrapper.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            RaiseEvent MouseClick(sender, e)
        End If
    End Sub

    Private Sub GradientNavigationButtonControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientNavigationButtonControl.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub
    Private Sub GradientNavigationButtonControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientNavigationButtonControl.MouseEnter
        RaiseEvent MouseEnter(sender, e)
    End Sub
    Private Sub GradientNavigationButtonControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GradientNavigationButtonControl.MouseLeave
        ' A pointer that leaves the button while over the image gets no further MouseMove, so the
        ' pending MouseImageLeave is raised here.
        If _MouseImageEnterReported Then
            _MouseImageEnterReported = False
            RaiseEvent MouseImageLeave()
        End If

        ' The wrapper's MouseLeave is raised after any MouseImageLeave, so listeners see the image
        ' visit end first.
        RaiseEvent MouseLeave(sender, e)
    End Sub
    Private Sub GradientNavigationButtonControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientNavigationButtonControl.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub
    Private Sub GradientNavigationButtonControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GradientNavigationButtonControl.MouseMove
        Dim isOverImage As Boolean = IsMouseOnImage(e)

        ' On entering the image, report the entry once and clear the leave flag so that the next
        ' move off the image can close this visit.
        If (isOverImage And Not _MouseImageEnterReported) Then
            _MouseImageEnterReported = True
            _MouseImageLeaveReported = False

            RaiseEvent MouseImageEnter()
        End If

        ' The first move off the image sets the leave flag, but MouseImageLeave is raised only if
        ' an enter is still open. With a 16x16 image, moving from (5,5) to (30,5) raises
        ' MouseImageEnter and then MouseImageLeave, while a first move at (30,5) with no earlier
        ' entry raises nothing.
        If (Not isOverImage And Not _MouseImageLeaveReported) Then
            _MouseImageLeaveReported = True
            If _MouseImageEnterReported Then
                _MouseImageEnterReported = False
                RaiseEvent MouseImageLeave()
            End If
        End If

        ' Raised last, after any MouseImageEnter or MouseImageLeave produced by this same
        ' position.
        RaiseEvent MouseOverImage(isOverImage)
        RaiseEvent MouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Tests whether the point lies in a box the size of the image, anchored at the inner button's
    ''' top-left corner, which is the origin of the coordinates in its mouse events. With a 16x16
    ''' image, (10,12) gives True and (20,5) gives False. When Image returns Nothing the result is
    ''' always False, so MouseImageEnter and MouseImageClick never fire.
    ''' </summary>
    Public Function IsMouseOnImage(ByVal e As MouseEventArgs) As Boolean
        Dim oResult As Boolean = False

        If Me.GradientNavigationButtonControl.Image IsNot Nothing Then
            If e.X <= GradientNavigationButtonControl.Image.Size.Width And e.Y <= GradientNavigationButtonControl.Image.Size.Height Then
                oResult = True
            Else
                oResult = False
            End If
        End If

        Return oResult
    End Function

End Class
