''' <summary>
''' Checks in one pass that GradientPanelWrapper's colours, Horizontal mode, size, caption and Alpha
''' reach its inner control: red is expected at x 5 and blue at x 294, and Alpha 0 makes the fill
''' transparent, so x 5 loses its red.
''' </summary>
Public Class GradientPanelWrapperTests

    <Fact>
    Public Sub SettingsReachThePanelWhichPaintsWithThemAndResizesWithTheWrapper()
        Dim wrapper As New GradientPanelWrapper()
        wrapper.GradientHighColor = Color.Red
        wrapper.GradientLowColor = Color.Blue
        wrapper.GradientMode = Drawing2D.LinearGradientMode.Horizontal
        wrapper.Size = New Size(300, 60)
        Dim panel As Control = wrapper.Controls(0)
        Assert.Equal(New Size(300, 60), panel.Size)

        Dim picture As Bitmap = Render(panel)
        Assert.True(picture.GetPixel(5, 30).R > 200 AndAlso picture.GetPixel(5, 30).B < 50)
        Assert.True(picture.GetPixel(294, 30).B > 200 AndAlso picture.GetPixel(294, 30).R < 50)

        wrapper.Caption = "WWWW"
        Assert.True(Differs(picture, Render(panel)))
        wrapper.Alpha = 0
        Assert.True(Render(panel).GetPixel(5, 30).R < 200)
    End Sub

End Class
