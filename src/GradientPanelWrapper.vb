' Exposes the gradient panel on this control through wrapper properties, so a form can set its
' colours, gradient direction, render mode, transparency, corner shape and text without reaching
' the inner panel. Each property forwards straight to GradientPanel1 and keeps no state of its
' own.
Imports Ascend.Windows.Forms
Imports Ascend
Public Class GradientPanelWrapper

    Public Property GradientHighColor() As Color
        Get
            Return GradientPanel1.GradientHighColor
        End Get
        Set(value As Color)
            GradientPanel1.GradientHighColor = value
        End Set
    End Property
    Public Property GradientLowColor() As Color
        Get
            Return GradientPanel1.GradientLowColor
        End Get
        Set(value As Color)
            GradientPanel1.GradientLowColor = value
        End Set
    End Property

    Public Property RenderMode() As RenderMode
        Get
            Return GradientPanel1.RenderMode
        End Get
        Set(ByVal value As RenderMode)
            GradientPanel1.RenderMode = value
        End Set
    End Property

    Public Property GradientMode() As Drawing2D.LinearGradientMode
        Get
            Return GradientPanel1.GradientMode
        End Get
        Set(ByVal value As Drawing2D.LinearGradientMode)
            GradientPanel1.GradientMode = value
        End Set
    End Property

    ''' <summary>
    ''' Alpha is passed through without a range check, so the panel's own handling of out-of-range
    ''' values applies.
    ''' </summary>
    Public Property Alpha() As Integer
        Get
            Return GradientPanel1.Alpha
        End Get
        Set(ByVal value As Integer)
            GradientPanel1.Alpha = value
        End Set
    End Property

    Public Property CornerRadius() As CornerRadius
        Get
            Return GradientPanel1.CornerRadius
        End Get
        Set(ByVal value As CornerRadius)
            GradientPanel1.CornerRadius = value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Return GradientPanel1.Text
        End Get
        Set(ByVal value As String)
            GradientPanel1.Text = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent creates GradientPanel1, so none of the forwarding properties above work
    ''' before this constructor has called it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
