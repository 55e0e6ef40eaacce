Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports NorraNor
Imports Xunit

''' <summary>A NorraNor whose mouse and focus events a test can raise, as Windows Forms raises them.</summary>
Public Class TestButton
    Inherits NorraNor.NorraNor

    Public Sub New()
        ' A fixed 100x40 size and an all-white vertical fill let the tests predict pixel positions
        ' and a known background.
        Size = New Size(100, 40)
        BackColorFillingStyle = ColorEffect.NormalVertical
        BackColor1 = Color.White
        BackColor2 = Color.White
    End Sub

    Public Sub Enter()
        ' Calling the protected On* handlers directly drives the control's state changes without a
        ' real mouse, window or focus.
        OnMouseEnter(EventArgs.Empty)
    End Sub

    Public Sub Leave()
        OnMouseLeave(EventArgs.Empty)
    End Sub

    Public Sub Press()
        ' Left button, one click, at point (5, 5) inside the control.
        OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Public Sub Release()
        OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Public Sub Focus()
        OnGotFocus(EventArgs.Empty)
    End Sub

    Public Function Paint() As Bitmap
        Dim picture As New Bitmap(Width, Height)
        ' DrawToBitmap renders the control off screen at its full size, so no form has to be
        ' shown.
        DrawToBitmap(picture, New Rectangle(0, 0, Width, Height))
        Return picture
    End Function
End Class

Public Class NorraNorTests
    Private Shared Function Near(ByVal actual As Color, ByVal expected As Color, Optional ByVal tolerance As Integer = 40) As Boolean
        ' Every channel must be within tolerance and alpha fully opaque; for example (240, 20, 10)
        ' is near red at the default 40.
        Return actual.A = 255 AndAlso Math.Abs(CInt(actual.R) - expected.R) <= tolerance AndAlso Math.Abs(CInt(actual.G) - expected.G) <= tolerance AndAlso Math.Abs(CInt(actual.B) - expected.B) <= tolerance
    End Function

    ''' <summary>Bounds of the pixels near a colour, or Rectangle.Empty when there are none.</summary>
    Private Shared Function Find(ByVal picture As Bitmap, ByVal colour As Color, Optional ByVal tolerance As Integer = 40) As Rectangle
        ' The start values lose to any match, so right staying at -1 means nothing matched.
        Dim left As Integer = Integer.MaxValue, top As Integer = Integer.MaxValue, right As Integer = -1, bottom As Integer = -1
        For y As Integer = 0 To picture.Height - 1
            For x As Integer = 0 To picture.Width - 1
                If Near(picture.GetPixel(x, y), colour, tolerance) Then
                    left = Math.Min(left, x) : top = Math.Min(top, y) : right = Math.Max(right, x) : bottom = Math.Max(bottom, y)
                End If
            Next
        Next
        ' Right and bottom hold the last matching pixel, so one is added; a single match at (4, 3)
        ' gives Rectangle(4, 3, 1, 1).
        Return If(right < 0, Rectangle.Empty, Rectangle.FromLTRB(left, top, right + 1, bottom + 1))
    End Function

    Private Shared Function Solid(ByVal colour As Color, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim picture As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(colour)
        End Using
        Return picture
    End Function

    ''' <summary>The picture less its outer 2 px, which the base Button paints outside the rounded path.</summary>
    Private Shared Function Inner(ByVal picture As Bitmap) As Bitmap
        Return picture.Clone(Rectangle.FromLTRB(2, 2, picture.Width - 2, picture.Height - 2), picture.PixelFormat)
    End Function

    ''' <summary>
    ''' Expects both bitmaps to be the same size and compares every pixel, stopping at the first
    ''' difference.
    ''' </summary>
    Private Shared Function Same(ByVal first As Bitmap, ByVal second As Bitmap) As Boolean
        For y As Integer = 0 To first.Height - 1
            For x As Integer = 0 To first.Width - 1
                If first.GetPixel(x, y) <> second.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Public Sub FillStylesPaintBothColours()
        Dim button As New TestButton With {.BackColor1 = Color.Red, .BackColor2 = Color.Blue}
        Dim picture As Bitmap = button.Paint()
        ' Row 4 lies in the upper part of the vertical fill and row 35 in the lower part;
        ' tolerance 60 allows for the blend between the two colours.
        Assert.True(Near(picture.GetPixel(50, 4), Color.Red, 60), picture.GetPixel(50, 4).ToString)
        Assert.True(Near(picture.GetPixel(50, 35), Color.Blue, 60), picture.GetPixel(50, 35).ToString)

        ' For the zigzag and sunshine styles only the presence of both colours somewhere is
        ' checked.
        For Each style In {NorraNor.NorraNor.ColorEffect.ZigZagLook, NorraNor.NorraNor.ColorEffect.SunShineLook}
            button.BackColorFillingStyle = style
            picture = button.Paint()
            Assert.NotEqual(Rectangle.Empty, Find(picture, Color.Red, 60))
            Assert.NotEqual(Rectangle.Empty, Find(picture, Color.Blue, 60))
        Next

        ' KryptonLook is the default style, and its lower part at row 36 still shows BackColor2.
        Assert.Equal(NorraNor.NorraNor.ColorEffect.KryptonLook, New NorraNor.NorraNor().BackColorFillingStyle)
        button.BackColorFillingStyle = NorraNor.NorraNor.ColorEffect.KryptonLook
        picture = button.Paint()
        Assert.True(Near(picture.GetPixel(50, 36), Color.Blue, 60), picture.GetPixel(50, 36).ToString)

        button.BackColorFillingStyle = NorraNor.NorraNor.ColorEffect.NormalVertical
        button.Enabled = False
        button.Text = "Disabled"
        picture = button.Paint()
        ' When disabled, the fill is exactly RGB 235 grey, the text is drawn in silver, and no
        ' near-black pixels remain inside the 2 px margin.
        Assert.Equal(Color.FromArgb(235, 235, 235).ToArgb, picture.GetPixel(10, 20).ToArgb)
        Assert.NotEqual(Rectangle.Empty, Find(picture, Color.Silver, 10))
        Assert.Equal(Rectangle.Empty, Find(Inner(picture), Color.Black, 80))
    End Sub

    <Fact>
    Public Sub CornersAndBorderFollowTheirSettings()
        Dim button As New TestButton With {.Rounded = 20, .BackColor1 = Color.Red, .BackColor2 = Color.Red, .BorderColor = Color.Lime}
        Dim round As Bitmap = button.Paint()
        ' Turning off only the upper-left corner changes pixel (3, 3) but leaves (97, 3) under the
        ' still-rounded upper-right corner unchanged.
        button.DrawUpperLeftCorner = False
        Dim square As Bitmap = button.Paint()
        Assert.NotEqual(round.GetPixel(3, 3), square.GetPixel(3, 3))
        Assert.Equal(round.GetPixel(97, 3), square.GetPixel(97, 3))
        Assert.NotEqual(Rectangle.Empty, Find(square, Color.Lime, 100))
        ' The lime border must show in one of the top three rows at x = 50.
        Assert.True(Enumerable.Range(0, 3).Any(Function(y) Near(square.GetPixel(50, y), Color.Lime, 100)))

        ' Rounded is clamped to 1..200, so 0 reads back as 1 and 250 as 200.
        button.Rounded = 0
        Assert.Equal(1, button.Rounded)
        button.Rounded = 250
        Assert.Equal(200, button.Rounded)
    End Sub

    <Fact>
    Public Sub TextIsPlacedColouredAndShortened()
        Dim button As New TestButton With {.Text = "Hi", .TextColor = Color.Red, .TextPosition = NorraNor.NorraNor.TextPositionOptions.TopLeft}
        Dim topLeft As Rectangle = Find(button.Paint(), Color.Red, 90)
        button.TextPosition = NorraNor.NorraNor.TextPositionOptions.BottomRight
        Dim bottomRight As Rectangle = Find(button.Paint(), Color.Red, 90)
        ' Text at TopLeft must end before x 50 and y 20, and at BottomRight start after them.
        Assert.True(topLeft.Right < 50 AndAlso topLeft.Bottom < 20, topLeft.ToString)
        Assert.True(bottomRight.Left > 50 AndAlso bottomRight.Top > 20, bottomRight.ToString)

        Dim text As String = "A long caption that cannot fit"
        Dim shortened As New TestButton With {.Text = text, .AutoEllipsis = True, .TextPosition = NorraNor.NorraNor.TextPositionOptions.TopLeft}
        Dim shown As Bitmap = shortened.Paint()
        shortened.AutoEllipsis = False
        ' The painting with AutoEllipsis must differ from the plain one and match some prefix of
        ' the caption followed by "...". Any stops at the first match, and each try overwrites the
        ' button's Text.
        Assert.False(Same(shown, shortened.Paint()))
        Assert.True(Enumerable.Range(1, text.Length - 1).Any(Function(length)
                                                                 shortened.Text = text.Substring(0, length) & "..."
                                                                 Return Same(shown, shortened.Paint())
                                                             End Function))
    End Sub

    <Fact>
    Public Sub ImageLayoutsDrawInsideThePath()
        For Each imageLayout In {NorraNor.NorraNor.ImageLayoutOptions.Normal, NorraNor.NorraNor.ImageLayoutOptions.AutoFit, NorraNor.NorraNor.ImageLayoutOptions.Stretch, NorraNor.NorraNor.ImageLayoutOptions.Tile}
            Dim button As New TestButton With {.Image = Solid(Color.Magenta, 20, 20), .ImageLayout = imageLayout}
            Dim picture As Bitmap = button.Paint()
            ' Every layout must cover the centre (50, 20) with the image and leave the corner
            ' pixel (0, 0), outside the rounded path, without it.
            Assert.True(Near(picture.GetPixel(50, 20), Color.Magenta, 10), imageLayout.ToString)
            Assert.False(Near(picture.GetPixel(0, 0), Color.Magenta, 10), imageLayout.ToString)
        Next

        Dim placed As New TestButton With {.Image = Solid(Color.Magenta, 10, 10), .ImagePosition = NorraNor.NorraNor.ImagePositionOptions.TopLeft}
        ' The margins are 4 left, 3 top, 3 right and 2 bottom: at BottomRight the 10x10 image ends
        ' at x 97 = 100 - 3 and y 38 = 40 - 2.
        Assert.Equal(New Rectangle(4, 3, 10, 10), Find(placed.Paint(), Color.Magenta, 10))
        placed.ImagePosition = NorraNor.NorraNor.ImagePositionOptions.BottomRight
        Assert.Equal(New Rectangle(87, 28, 10, 10), Find(placed.Paint(), Color.Magenta, 10))
    End Sub

    <Fact>
    Public Sub BorderlessImageShrinksTheControlAndDrawsOnlyTheImage()
        Dim button As New TestButton With {.Image = Solid(Color.Magenta, 30, 20), .BorderColor = Color.Lime, .BackColor1 = Color.Red, .BackColor2 = Color.Red}
        ' This style resizes the control to the image, 30x20 here, and paints neither the lime
        ' border nor the red fill.
        button.ImageStyle = NorraNor.NorraNor.ImageStyleOptions.ImageWithoutBorderAndBackground
        Assert.Equal(New Size(30, 20), button.Size)
        Dim picture As Bitmap = button.Paint()
        Assert.True(Near(picture.GetPixel(15, 10), Color.Magenta, 10))
        Assert.Equal(Rectangle.Empty, Find(picture, Color.Lime, 60))
        Assert.Equal(Rectangle.Empty, Find(picture, Color.Red, 60))
    End Sub

    <Fact>
    Public Sub MouseOverImageShowsOnHoverAndDisabledImagesAreGrey()
        Dim button As New TestButton With {.Image = Solid(Color.Magenta, 20, 20), .MouseOverImage = Solid(Color.Cyan, 20, 20)}
        ' MouseOverImage appears only after the mouse enters; before that the normal image is
        ' shown.
        Assert.Equal(Rectangle.Empty, Find(button.Paint(), Color.Cyan, 10))
        button.Enter()
        Assert.NotEqual(Rectangle.Empty, Find(button.Paint(), Color.Cyan, 10))

        ' GetDisabledImage returns a greyscale copy of the same size, with equal R, G and B, and
        ' Nothing for Nothing.
        Dim grey As Bitmap = CType(button.GetDisabledImage(Solid(Color.Blue, 12, 7)), Bitmap)
        Assert.Equal(New Size(12, 7), grey.Size)
        Dim pixel As Color = grey.GetPixel(6, 3)
        Assert.True(pixel.R = pixel.G AndAlso pixel.G = pixel.B, pixel.ToString)
        Assert.Null(button.GetDisabledImage(Nothing))
    End Sub

    <Fact>
    Public Sub HoverFocusAndPressPaintTheirStates()
        Dim button As New TestButton With {.MouseOverUpperBackColor = Color.Lime, .MouseOverLowerBackColor = Color.Lime,
            .PressedStateBackColor1 = Color.Blue, .PressedStateBackColor2 = Color.Blue, .BorderColor = Color.Red}
        button.Enter()
        ' Hover paints the mouse-over colours, and leaving restores the white fill.
        Assert.True(Near(button.Paint().GetPixel(50, 20), Color.Lime, 10))
        button.Leave()
        Assert.True(Near(button.Paint().GetPixel(50, 20), Color.White, 10))

        button.Focus()
        Dim focused As Bitmap = button.Paint()
        ' Focus paints the pressed-state colours and a black focus rectangle that crosses row 7
        ' somewhere between x 20 and 29; FocusRectangle = False removes every black pixel inside
        ' the margin.
        Assert.True(Near(focused.GetPixel(50, 20), Color.Blue, 10))
        Assert.True(Enumerable.Range(20, 10).Any(Function(x) focused.GetPixel(x, 7).ToArgb = Color.Black.ToArgb))
        button.FocusRectangle = False
        Assert.Equal(Rectangle.Empty, Find(Inner(button.Paint()), Color.Black, 10))

        button.Press()
        Dim pressed As Bitmap = button.Paint()
        Dim after As Bitmap = button.Paint()
        ' Right after the press, pixel (50, 1) is near white instead of the red border, and the
        ' next painting shows red again, so the pressed look lasts one painting.
        Assert.True(Near(pressed.GetPixel(50, 1), Color.White, 60), pressed.GetPixel(50, 1).ToString)
        Assert.True(Near(after.GetPixel(50, 1), Color.Red, 60), after.GetPixel(50, 1).ToString)
    End Sub

    <Fact>
    Public Sub BorderlessImageGrowsOnHoverAndShrinksOnPress()
        Dim button As New TestButton With {.Image = Solid(Color.Magenta, 30, 20), .Location = New Point(50, 50)}
        button.ImageStyle = NorraNor.NorraNor.ImageStyleOptions.ImageWithoutBorderAndBackground
        Dim resting As Rectangle = button.Bounds
        button.Enter()
        ' On hover the borderless image grows by 1 px on each side, from (50, 50, 30, 20) to (49,
        ' 49, 32, 22); a press returns it to rest, a release grows it again and leaving returns it
        ' to rest.
        Assert.Equal(New Rectangle(49, 49, 32, 22), button.Bounds)
        button.Press()
        Assert.Equal(resting, button.Bounds)
        button.Release()
        Assert.Equal(New Rectangle(49, 49, 32, 22), button.Bounds)
        button.Leave()
        Assert.Equal(resting, button.Bounds)
    End Sub

    <Fact>
    Public Sub LineIgnoresMouseAndFocus()
        Dim line As New TestButton With {.UseAsLine = True, .Image = Solid(Color.Magenta, 30, 20), .MouseOverImage = Solid(Color.Cyan, 30, 20),
            .MouseOverUpperBackColor = Color.Lime, .PressedStateBackColor1 = Color.Blue}
        Dim resting As Bitmap = Inner(line.Paint())
        line.Enter()
        line.Focus()
        line.Press()
        ' A control used as a line must paint the same inside the margin after hover, focus and
        ' press as at rest.
        Assert.True(Same(resting, Inner(line.Paint())))
    End Sub

    <Fact>
    Public Sub HslConvertsToRgb()
        ' Inputs run from 0 to 1: hue 0 with full saturation at half lightness is pure red, zero
        ' saturation gives grey 128 whatever the hue, and zero lightness is black.
        Assert.Equal(Color.FromArgb(255, 0, 0), NorraNor.NorraNor.HSL_to_RGB(0, 1, 0.5))
        Assert.Equal(Color.FromArgb(128, 128, 128), NorraNor.NorraNor.HSL_to_RGB(0.3, 0, 0.5))
        Assert.Equal(Color.FromArgb(0, 0, 0), NorraNor.NorraNor.HSL_to_RGB(0.6, 1, 0))
    End Sub

    <Fact>
    Public Sub DesignerHidesTheDefaultProperties()
        ' PostFilterProperties takes a Hashtable keyed by property name and must remove every
        ' hidden name while keeping Text and BorderColor; only the keys are checked, so each value
        ' is just its name.
        Dim designer = CType(TypeDescriptor.CreateDesigner(New NorraNor.NorraNor, GetType(IDesigner)), IDesignerFilter)
        Dim hidden As String() = {"BackColor", "BackgroundImage", "BackgroundImageLayout", "ContextMenu", "FlatAppearance", "FlatStyle", "ForeColor", "ImageAlign", "TextAlign", "TextImageRelation"}
        Dim properties As New Hashtable
        For Each name As String In hidden.Concat({"Text", "BorderColor"})
            properties(name) = name
        Next
        designer.PostFilterProperties(properties)
        Assert.Equal({"BorderColor", "Text"}, properties.Keys.Cast(Of String).OrderBy(Function(n) n))
    End Sub
End Class
