''' <summary>
''' Checks what Draw paints by rendering boxes into transparent 300 x 250 ARGB bitmaps through Drawn
''' and reading single pixels. Each test starts from a fresh box from NewBox and changes a few
''' settings. It then compares the pixel at the body centre (144, 119), pixels on the border's top
''' row and left column, and pixels past the body where the shadow falls.
''' </summary>
Public Class DrawingTests
    ''' <summary>
    ''' Expected colours are kept as packed ARGB integers because Color equality also compares
    ''' names, so a named Color.Black never equals the unnamed Color that GetPixel returns.
    ''' </summary>
    Private Shared ReadOnly Body As Integer = Color.FromArgb(51, 102, 153).ToArgb()
    Private Shared ReadOnly Black As Integer = Color.Black.ToArgb()
    Private Shared ReadOnly Red As Integer = Color.Red.ToArgb()

    Private Shared Function Rgb(ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer) As Integer
        Return bmp.GetPixel(x, y).ToArgb()
    End Function

    <Fact>
    Public Sub DrawShowsBodyBorderAndAFadingShadow()
        Dim bmp As Bitmap = Drawn(NewBox())
        Assert.Equal(Body, Rgb(bmp, 144, 119))
        Assert.Equal(Black, Rgb(bmp, 144, 0))
        Assert.Equal(Black, Rgb(bmp, 0, 119))
        ' The shadow, ARGB:80000000, lies 9 px right and down and fades out over the blur.
        Assert.Equal(128, bmp.GetPixel(294, 119).A)
        ' Four pixels further out the alpha must be partial, so the blur fades the shadow instead
        ' of cutting it off.
        Assert.InRange(bmp.GetPixel(298, 119).A, 1, 127)
        Assert.Equal(128, bmp.GetPixel(144, 244).A)
        Assert.InRange(bmp.GetPixel(144, 248).A, 1, 127)
    End Sub

    <Fact>
    Public Sub ShadowShapeBandsAndBorderRules()
        Dim flat As OBJBox = NewBox()
        flat.m_Elevation = 0
        ' With no elevation, the pixel that showed the fading shadow stays fully transparent.
        Assert.Equal(0, Drawn(flat).GetPixel(298, 119).A)

        Dim ellipse As OBJBox = NewBox()
        ellipse.m_Shape = 2
        Dim bmp As Bitmap = Drawn(ellipse)
        ' Shape 2 leaves the corner pixel unpainted while the centre still shows the body.
        Assert.Equal(0, bmp.GetPixel(2, 2).A)
        Assert.Equal(Body, Rgb(bmp, 144, 119))

        Dim bands As OBJBox = NewBox()
        bands.m_Header = True : bands.m_HeaderGradientColor1 = "GlobalColor3"
        bands.m_Footer = True : bands.m_FooterGradientColor1 = "GlobalColor4"
        bmp = Drawn(bands)
        ' Row 8 falls inside the header band, which takes its colour from GlobalColor3. The centre
        ' stays body-coloured, and row 229 near the bottom is expected black.
        Assert.Equal(Color.FromArgb(255, 153, 0).ToArgb(), Rgb(bmp, 144, 8))
        Assert.Equal(Body, Rgb(bmp, 144, 119))
        Assert.Equal(Black, Rgb(bmp, 144, 229))

        Dim clear As OBJBox = NewBox()
        clear.m_BorderColor = "ARGB:00000000" : clear.m_BorderThickness = 3
        ' A border with zero alpha leaves the body colour on the top row, even at thickness 3.
        Assert.Equal(Body, Rgb(Drawn(clear), 144, 0))
    End Sub

    <Fact>
    Public Sub BackgroundImageKeepsItsRatioOrStretches()
        Dim page As Host.Page = NewPage()
        Dim image As String = Path.Combine(page.Kernel.ProjectFolder, "red.png")
        SaveRedImage(image)
        Dim box As OBJBox = NewBox(page)
        box.m_BodyBGFilename = image
        box.m_BodyBGBitmapKeepRatio = OBJBox.BgBitmapKeepRatio
        ' The body is 288 x 238: the 2:1 image fits as 288 x 144 from row 47.
        Dim bmp As Bitmap = Drawn(box)
        ' Row 30 lies above the fitted image, so it shows the body. After the switch to stretch
        ' and ReGenerate, the image covers row 30 too.
        Assert.Equal(Body, Rgb(bmp, 144, 30))
        Assert.Equal(Red, Rgb(bmp, 144, 119))

        box.m_BodyBGBitmapKeepRatio = OBJBox.BgBitmapStretch
        box.ReGenerate()
        Assert.Equal(Red, Rgb(Drawn(box), 144, 30))
    End Sub

    <Fact>
    Public Sub DrawThumbnailScalesThePicture()
        Dim box As OBJBox = NewBox()
        Dim thumb As New Bitmap(150, 125, Imaging.PixelFormat.Format32bppArgb)
        box.DrawThumbnail(Graphics.FromImage(thumb), 150, 125)
        Dim scaled As New Bitmap(150, 125, Imaging.PixelFormat.Format32bppArgb)
        box.Draw(Graphics.FromImage(scaled), 0, 0, 150, 125)
        ' DrawThumbnail must match Draw at the same 150 x 125 size on the left, right and bottom
        ' edges.
        Assert.Equal(Body, Rgb(thumb, 72, 60))
        For Each p As Point In {New Point(0, 60), New Point(147, 60), New Point(72, 123)}
            Assert.Equal(scaled.GetPixel(p.X, p.Y), thumb.GetPixel(p.X, p.Y))
        Next
    End Sub
End Class
