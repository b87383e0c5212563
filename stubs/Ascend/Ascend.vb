' Stand-in for the Ascend control library's border and corner types, written for SelviTra's build.

Namespace Ascend

    ''' <summary>
    ''' One border width, in pixels, for all four sides.
    ''' </summary>
    Public Class Border
        Public Sub New(ByVal width As Integer)
            Me.Width = width
        End Sub

        Public ReadOnly Property Width As Integer
    End Class

    Public Class BorderColor
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public ReadOnly Property Color As Color
    End Class

    ''' <summary>
    ''' The wrappers only pass it through; the stand-in paints square corners.
    ''' </summary>
    Public Class CornerRadius
    End Class

End Namespace
