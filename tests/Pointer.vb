Imports System.Reflection

' Windows Forms controls share one display connection here, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives an inner Ascend control as Windows Forms does on input, and renders it.
''' </summary>
Friend Module Pointer

    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Function At(ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.None) As MouseEventArgs
        Return New MouseEventArgs(button, If(button = MouseButtons.None, 0, 1), x, y, 0)
    End Function

    Function Render(ByVal target As Control) As Bitmap
        Dim picture As New Bitmap(target.Width, target.Height)
        target.DrawToBitmap(picture, New Rectangle(0, 0, target.Width, target.Height))
        Return picture
    End Function

    Function Differs(ByVal first As Bitmap, ByVal second As Bitmap) As Boolean
        For x As Integer = 0 To first.Width - 1
            For y As Integer = 0 To first.Height - 1
                If first.GetPixel(x, y) <> second.GetPixel(x, y) Then Return True
            Next
        Next
        Return False
    End Function

    Function Square(ByVal side As Integer, ByVal color As Color) As Bitmap
        Dim picture As New Bitmap(side, side)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(color)
        End Using
        Return picture
    End Function

End Module
