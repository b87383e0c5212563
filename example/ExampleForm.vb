''' <summary>
''' Hosts the three SelviTra controls and writes each event that they raise to standard output. A
''' left click on a navigation button makes it the Active one.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' Panel gets colours and a caption but is never passed to Watch, so none of its events are
    ''' written out; the other three controls each go to the Watch overload that matches their type.
    ''' </summary>
    Private ReadOnly Panel As New GradientPanelWrapper()
    Private ReadOnly Caption As New GradientCaptionWrapper()
    Private ReadOnly HomeButton As New GradientNavigationButtonWrapper()
    Private ReadOnly SettingsButton As New GradientNavigationButtonWrapper()

    Public Sub New()
        Text = "SelviTra example"
        ClientSize = New Size(400, 180)

        ' The bounds stack the controls in rows inside the 400 by 180 client area: the panel at y
        ' 10 to 70, the caption at 80 to 112, and the buttons at 125 to 167, with Settings
        ' starting at 135, 10 px after Home ends (10 + 115).
        Panel.SetBounds(10, 10, 380, 60)
        Panel.GradientHighColor = Color.White
        Panel.GradientLowColor = Color.SteelBlue
        Panel.Caption = "Gradient panel"

        Caption.SetBounds(10, 80, 380, 32)
        Caption.Caption = "Gradient caption"
        Caption.TextAlign = ContentAlignment.MiddleCenter
        Caption.Image = Square(Color.DarkOrange)

        HomeButton.SetBounds(10, 125, 115, 42)
        HomeButton.Caption = "Home"
        HomeButton.Image = Square(Color.SeaGreen)
        SettingsButton.SetBounds(135, 125, 115, 42)
        SettingsButton.Caption = "Settings"
        SettingsButton.Image = Square(Color.Firebrick)

        Controls.AddRange(New Control() {Panel, Caption, HomeButton, SettingsButton})
        Watch("Caption", Caption)
        Watch("HomeButton", HomeButton)
        Watch("SettingsButton", SettingsButton)
    End Sub

    ''' <summary>
    ''' A plain 16 pixel placeholder square, standing in for an icon.
    ''' </summary>
    Private Shared Function Square(ByVal color As Color) As Image
        ' The Graphics is disposed but the bitmap is not, because the caller keeps it as a
        ' control's Image; DrawRectangle with size 15 outlines pixels 0 to 15, the bitmap's outer
        ' edge.
        Dim picture As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(color)
            g.DrawRectangle(Pens.Black, 0, 0, 15, 15)
        End Using
        Return picture
    End Function

    ''' <summary>
    ''' Mouse events print the position and button, for example "HomeButton MouseDown X=5 Y=6
    ''' Button=Left"; enter, leave, image enter and leave, and MouseOverImage pass no arguments and
    ''' print only the name and event.
    ''' </summary>
    Private Shared Sub Report(ByVal name As String, ByVal happened As String, Optional ByVal e As MouseEventArgs = Nothing)
        If e Is Nothing Then
            Console.WriteLine($"{name} {happened}")
        Else
            Console.WriteLine($"{name} {happened} X={e.X} Y={e.Y} Button={e.Button}")
        End If
    End Sub

    ''' <summary>
    ''' Subscribes to each watched event except MouseClick, and each lambda captures name so every
    ''' output line says which control raised it.
    ''' </summary>
    Private Sub Watch(ByVal name As String, ByVal control As GradientCaptionWrapper)
        AddHandler control.MouseDown, Sub(sender, e) Report(name, "MouseDown", e)
        AddHandler control.MouseUp, Sub(sender, e) Report(name, "MouseUp", e)
        AddHandler control.MouseMove, Sub(sender, e) Report(name, "MouseMove", e)
        AddHandler control.MouseEnter, Sub(sender, e) Report(name, "MouseEnter")
        AddHandler control.MouseLeave, Sub(sender, e) Report(name, "MouseLeave")
        ' MouseOverImage hands its handler one Boolean, which is printed as True or False.
        AddHandler control.MouseOverImage, Sub(isOverImage) Report(name, $"MouseOverImage {isOverImage}")
        AddHandler control.MouseImageEnter, Sub() Report(name, "MouseImageEnter")
        AddHandler control.MouseImageLeave, Sub() Report(name, "MouseImageLeave")
        AddHandler control.MouseImageClick, Sub(sender, e) Report(name, "MouseImageClick", e)
    End Sub

    Private Sub Watch(ByVal name As String, ByVal control As GradientNavigationButtonWrapper)
        AddHandler control.MouseClick, Sub(sender, e)
                                           Report(name, "MouseClick", e)
                                           ' Both flags are reassigned on every click of either
                                           ' button, so exactly one ends up Active: a click on
                                           ' Settings sets Home to False and Settings to True.
                                           ' e.Button is not checked here; the navigation tests
                                           ' expect the wrapper to raise MouseClick for the left
                                           ' button only.
                                           HomeButton.Active = control Is HomeButton
                                           SettingsButton.Active = control Is SettingsButton
                                       End Sub
        AddHandler control.MouseDown, Sub(sender, e) Report(name, "MouseDown", e)
        AddHandler control.MouseUp, Sub(sender, e) Report(name, "MouseUp", e)
        AddHandler control.MouseMove, Sub(sender, e) Report(name, "MouseMove", e)
        AddHandler control.MouseEnter, Sub(sender, e) Report(name, "MouseEnter")
        AddHandler control.MouseLeave, Sub(sender, e) Report(name, "MouseLeave")
        AddHandler control.MouseOverImage, Sub(isOverImage) Report(name, $"MouseOverImage {isOverImage}")
        AddHandler control.MouseImageEnter, Sub() Report(name, "MouseImageEnter")
        AddHandler control.MouseImageLeave, Sub() Report(name, "MouseImageLeave")
        AddHandler control.MouseImageClick, Sub(sender, e) Report(name, "MouseImageClick", e)
    End Sub

End Class

Module Program
    Sub Main()
        ' Application.Run blocks on the message loop until the form closes.
        Application.Run(New ExampleForm())
    End Sub
End Module
