''' <summary>
''' Checks that GradientCaptionWrapper passes its colours, image and caption to the inner control at
''' Controls(0), forwards that control's mouse events to its own, and reports image hover and image
''' clicks from the pointer's position. Each test either raises input on the inner control through
''' Pointer.Raise and compares, in order, the lines the constructor's handlers add to _heard, or
''' renders the inner control and samples pixels. xUnit builds a new instance per test, so each test
''' starts with a fresh wrapper and an empty list, and no test clears them.
''' </summary>
Public Class GradientCaptionWrapperTests

    Private ReadOnly _wrapper As New GradientCaptionWrapper()
    Private ReadOnly _caption As Control = _wrapper.Controls(0)
    Private ReadOnly _heard As New List(Of String)

    Public Sub New()
        ' At 32 px high, a 16 px image centred vertically spans rows 8 to 24 ((32 - 16) / 2 = 8),
        ' which gives the image coordinates used below.
        _wrapper.Size = New Size(250, 32)
        AddHandler _wrapper.MouseMove, Sub(sender, e) _heard.Add($"Move {e.X},{e.Y}")
        AddHandler _wrapper.MouseUp, Sub(sender, e) _heard.Add($"Up {e.Button}")
        AddHandler _wrapper.MouseDown, Sub(sender, e) _heard.Add($"Down {e.Button}")
        AddHandler _wrapper.MouseEnter, Sub(sender, e) _heard.Add("Enter")
        AddHandler _wrapper.MouseLeave, Sub(sender, e) _heard.Add("Leave")
        AddHandler _wrapper.MouseOverImage, Sub(isOverImage) _heard.Add($"OverImage {isOverImage}")
        AddHandler _wrapper.MouseImageEnter, Sub() _heard.Add("ImageEnter")
        AddHandler _wrapper.MouseImageLeave, Sub() _heard.Add("ImageLeave")
        AddHandler _wrapper.MouseImageClick, Sub(sender, e) _heard.Add($"ImageClick {e.X},{e.Y}")
    End Sub

    <Fact>
    Public Sub CaptionColoursAndImageArePainted()
        _wrapper.GradientHighColor = Color.Red
        _wrapper.GradientLowColor = Color.Blue
        _wrapper.Caption = ""
        Dim plain As Bitmap = Render(_caption)
        ' Caption is empty, so no text covers the samples; the gradient is expected to run top to
        ' bottom, red near row 2 and blue near row 29.
        Assert.True(plain.GetPixel(125, 2).R > 200 AndAlso plain.GetPixel(125, 29).B > 200)

        _wrapper.Image = Square(16, Color.Lime)
        Dim withImage As Bitmap = Render(_caption)
        ' (8,16) is the middle of the square at the wrapper's alignment, while (8,4) lies above
        ' rows 8 to 23 and must still show the gradient.
        Assert.Equal(Color.Lime.ToArgb(), withImage.GetPixel(8, 16).ToArgb())
        Assert.NotEqual(Color.Lime.ToArgb(), withImage.GetPixel(8, 4).ToArgb())

        _wrapper.Caption = "WWWW"
        ' Any differing pixel passes, so this only checks that text is drawn, not where.
        Assert.True(Differs(withImage, Render(_caption)))
    End Sub

    <Fact>
    Public Sub MouseEventsOfTheCaptionReachTheHost()
        Raise(_caption, "OnMouseEnter", EventArgs.Empty)
        Raise(_caption, "OnMouseDown", At(3, 4, MouseButtons.Left))
        Raise(_caption, "OnMouseMove", At(5, 6))
        Raise(_caption, "OnMouseUp", At(5, 6, MouseButtons.Left))
        Raise(_caption, "OnMouseLeave", EventArgs.Empty)
        ' The move at (5,6) raises MouseOverImage False before the host's MouseMove; with no image
        ' there are never ImageEnter or ImageLeave lines.
        Assert.Equal({"Enter", "Down Left", "OverImage False", "Move 5,6", "Up Left", "Leave"}, _heard)
    End Sub

    <Fact>
    Public Sub IsMouseOnImageCentresOnlyMiddleLeftVertically()
        Assert.False(_wrapper.IsMouseOnImage(At(0, 0)))

        _wrapper.Image = Square(16, Color.Lime)
        Assert.True(_wrapper.IsMouseOnImage(At(16, 8)))
        Assert.True(_wrapper.IsMouseOnImage(At(0, 24)))
        Assert.False(_wrapper.IsMouseOnImage(At(8, 7)))
        Assert.False(_wrapper.IsMouseOnImage(At(17, 16)))

        _wrapper.ImageAlign = ContentAlignment.BottomLeft
        Assert.True(_wrapper.IsMouseOnImage(At(8, 0)))
        ' After switching to BottomLeft the test expects the hit box at y 0 to 16: (8,0) counts as
        ' on the image, (8,24) does not.
        Assert.False(_wrapper.IsMouseOnImage(At(8, 24)))
    End Sub

    <Fact>
    Public Sub ImageHoverIsReportedOncePerEntryAndOnEveryMove()
        _wrapper.Image = Square(16, Color.Lime)
        ' Traced: (40,16) only gives OverImage False; (8,16) gives ImageEnter, then True; (9,16)
        ' gives True again without a second ImageEnter; (40,16) gives ImageLeave, then False;
        ' (8,16) enters again. Leaving while over the image puts ImageLeave before Leave.
        For Each point As Point In {New Point(40, 16), New Point(8, 16), New Point(9, 16), New Point(40, 16), New Point(8, 16)}
            Raise(_caption, "OnMouseMove", At(point.X, point.Y))
        Next
        Raise(_caption, "OnMouseLeave", EventArgs.Empty)
        Raise(_caption, "OnMouseMove", At(8, 16))
        ' Move lines are dropped so the expected list holds only image and enter or leave events.
        _heard.RemoveAll(Function(line) line.StartsWith("Move"))

        Assert.Equal({"OverImage False",
                      "ImageEnter", "OverImage True", "OverImage True",
                      "ImageLeave", "OverImage False",
                      "ImageEnter", "OverImage True",
                      "ImageLeave", "Leave",
                      "ImageEnter", "OverImage True"}, _heard)
    End Sub

    <Fact>
    Public Sub MouseImageClickOnlyForAClickOnTheImage()
        _wrapper.Image = Square(16, Color.Lime)
        Raise(_caption, "OnClick", At(40, 16, MouseButtons.Left))
        Raise(_caption, "OnClick", At(8, 16, MouseButtons.Left))
        ' The click at (40,16) is off the image and adds nothing; no MouseClick handler is
        ' attached, so only the image click is recorded.
        Assert.Equal({"ImageClick 8,16"}, _heard)
    End Sub

End Class
