''' <summary>
''' Checks that GradientNavigationButtonWrapper paints its Active colours, forwards mouse events
''' with MouseClick kept to the left button, and reports hover and clicks for an image hit-tested at
''' the top left. As in the caption tests, input is raised on the inner control at Controls(0) and
''' the ordered lines in _heard are compared, or pixels are sampled from a render. MouseMove is
''' subscribed only in the hover test, so the other lists have no Move lines.
''' </summary>
Public Class GradientNavigationButtonWrapperTests

    Private ReadOnly _wrapper As New GradientNavigationButtonWrapper()
    Private ReadOnly _button As Control = _wrapper.Controls(0)
    Private ReadOnly _heard As New List(Of String)

    Public Sub New()
        _wrapper.Size = New Size(115, 42)
        AddHandler _wrapper.MouseClick, Sub(sender, e) _heard.Add($"Click {e.Button}")
        AddHandler _wrapper.MouseDown, Sub(sender, e) _heard.Add($"Down {e.Button}")
        AddHandler _wrapper.MouseEnter, Sub(sender, e) _heard.Add("Enter")
        AddHandler _wrapper.MouseLeave, Sub(sender, e) _heard.Add("Leave")
        AddHandler _wrapper.MouseUp, Sub(sender, e) _heard.Add($"Up {e.Button}")
        AddHandler _wrapper.MouseOverImage, Sub(isOverImage) _heard.Add($"OverImage {isOverImage}")
        AddHandler _wrapper.MouseImageEnter, Sub() _heard.Add("ImageEnter")
        AddHandler _wrapper.MouseImageLeave, Sub() _heard.Add("ImageLeave")
        AddHandler _wrapper.MouseImageClick, Sub(sender, e) _heard.Add($"ImageClick {e.X},{e.Y}")
    End Sub

    <Fact>
    Public Sub ActiveAndTheColoursArePainted()
        _wrapper.GradientHighColor = Color.Red
        _wrapper.GradientLowColor = Color.Blue
        _wrapper.ActiveGradientHighColor = Color.Lime
        _wrapper.ActiveGradientLowColor = Color.Yellow
        Dim idle As Bitmap = Render(_button)
        ' When idle, red is expected at row 3 and blue at row 38 of the 42 px height.
        Assert.True(idle.GetPixel(57, 3).R > 200 AndAlso idle.GetPixel(57, 38).B > 200)

        _wrapper.Active = True
        Dim active As Bitmap = Render(_button)
        ' When Active, row 3 is expected near lime (high G, low R) and row 38 near yellow (high R
        ' and G), so the Active colours replace the normal gradient.
        Assert.True(active.GetPixel(57, 3).G > 200 AndAlso active.GetPixel(57, 3).R < 50)
        Assert.True(active.GetPixel(57, 38).R > 200 AndAlso active.GetPixel(57, 38).G > 200)
    End Sub

    <Fact>
    Public Sub MouseClickOnlyForTheLeftButtonAndOtherEventsReachTheHost()
        Raise(_button, "OnMouseEnter", EventArgs.Empty)
        Raise(_button, "OnMouseDown", At(50, 20, MouseButtons.Right))
        ' The right-button MouseDown reaches the host, but of the two MouseClicks only the left
        ' one is expected to appear as "Click Left".
        Raise(_button, "OnMouseClick", At(50, 20, MouseButtons.Right))
        Raise(_button, "OnMouseClick", At(50, 20, MouseButtons.Left))
        Raise(_button, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal({"Enter", "Down Right", "Click Left", "Leave"}, _heard)
    End Sub

    <Fact>
    Public Sub MouseImageClickOnlyForAClickOnTheImageAtTheTopLeftCorner()
        Assert.False(_wrapper.IsMouseOnImage(At(0, 0)))
        _wrapper.Image = Square(16, Color.Lime)
        ' The hit box includes pixel 16 on each axis, so (16,16) is on the image and (17,10) and
        ' (10,17) are not.
        Assert.True(_wrapper.IsMouseOnImage(At(16, 16)))
        Assert.False(_wrapper.IsMouseOnImage(At(17, 10)))
        Assert.False(_wrapper.IsMouseOnImage(At(10, 17)))

        Raise(_button, "OnClick", At(50, 20, MouseButtons.Left))
        ' The right-button click at (8,8) still gives ImageClick, and neither OnClick adds a Click
        ' line even though MouseClick is watched.
        Raise(_button, "OnClick", At(8, 8, MouseButtons.Right))
        Assert.Equal({"ImageClick 8,8"}, _heard)
    End Sub

    <Fact>
    Public Sub ImageHoverIsReportedOncePerEntryAndMouseUpReachesTheHost()
        AddHandler _wrapper.MouseMove, Sub(sender, e) _heard.Add($"Move {e.X},{e.Y}")
        _wrapper.Image = Square(16, Color.Lime)
        For Each point As Point In {New Point(8, 8), New Point(9, 8), New Point(40, 20), New Point(8, 8)}
            Raise(_button, "OnMouseMove", At(point.X, point.Y))
        Next
        Raise(_button, "OnMouseLeave", EventArgs.Empty)
        Raise(_button, "OnMouseUp", At(8, 8, MouseButtons.Left))

        ' Each move reports OverImage before the host's Move; ImageLeave comes before Leave, and
        ' the later MouseUp reaches the host without any image event.
        Assert.Equal({"ImageEnter", "OverImage True", "Move 8,8",
                      "OverImage True", "Move 9,8",
                      "ImageLeave", "OverImage False", "Move 40,20",
                      "ImageEnter", "OverImage True", "Move 8,8",
                      "ImageLeave", "Leave", "Up Left"}, _heard)
    End Sub

End Class
