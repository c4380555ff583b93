Public Class PageFileTests
    <Fact>
    Public Sub SaveThenLoadGivesTheSameSettings()
        Dim kernel As CLMKernel = NewKernel()
        Dim image As String = Path.Combine(kernel.ProjectFolder, "my  back image.png")
        File.WriteAllBytes(image, {0})
        Dim box As OBJBox = NewBox(kernel)
        box.m_Shape = 3 : box.m_ShapeRoundness = 7 : box.m_BorderThickness = 2
        box.m_BorderColor = "ARGB:FF112233" : box.m_ShadowColor = "GlobalColor3"
        box.m_BodyGradientColor1 = "GlobalColor2" : box.m_BodyGradientColor2 = "ARGB:80FFFFFF"
        box.m_LightAngle = 45 : box.m_Elevation = 6 : box.m_ShadowBlur = 3 : box.m_BodyGradientStyle = 5
        box.m_BodyBGBitmapKeepRatio = OBJBox.BgBitmapKeepRatio : box.m_BodyBGFilename = image
        box.m_Header = True : box.m_HeaderHeight = 20 : box.m_HeaderGradientStyle = 1
        box.m_HeaderGradientColor1 = "GlobalColor1" : box.m_HeaderGradientColor2 = "GlobalColor3"
        box.m_Footer = True : box.m_FooterHeight = 12 : box.m_FooterGradientStyle = 2
        box.m_FooterGradientColor1 = "GlobalColor4" : box.m_FooterGradientColor2 = "ARGB:FF00FF00"
        box.m_objectwrp.IsCanBeParent = False

        Dim copy As OBJBox = NewBox(kernel, "box2")
        Assert.True(LoadInto(copy, Saved(box)))

        Assert.Equal(Saved(box), Saved(copy))
        Assert.Equal(image, copy.m_BodyBGFilename)
        Assert.False(copy.m_objectwrp.IsCanBeParent)
    End Sub

    ''' <summary>A default box's record with its image fields ("keep-ratio file") replaced.</summary>
    Private Shared Function Record(ByVal imageFields As String) As String
        Return Saved(NewBox()).Replace("135 14 5 0 0 NULL", "135 14 5 0 " & imageFields)
    End Function

    <Fact>
    Public Sub LoadReadsTheImageFieldsByPageVersion()
        Dim kernel As CLMKernel = NewKernel()
        Dim box As OBJBox = NewBox(kernel)
        Dim errors As New StringWriter
        Dim before As TextWriter = Console.Error
        Console.SetError(errors)
        Try
            Assert.True(LoadInto(box, Record("1 IMAGES/gone.png")))
        Finally
            Console.SetError(before)
        End Try
        Assert.Equal(Path.Combine(kernel.ProjectFolder, "IMAGES", "gone.png"), box.m_BodyBGFilename)
        Assert.Contains("box1", errors.ToString())
        Assert.Contains(kernel.PageFilename, errors.ToString())

        Assert.True(LoadInto(box, Record("1 NULL")))
        Assert.Equal("", box.m_BodyBGFilename)
        Assert.Equal(OBJBox.BgBitmapKeepRatio, box.m_BodyBGBitmapKeepRatio)

        kernel.PageVersion = "8.5.0.0"
        Assert.True(LoadInto(box, Record("1 back.png")))
        Assert.Equal("", box.m_BodyBGFilename)
        Assert.Equal(OBJBox.BgBitmapStretch, box.m_BodyBGBitmapKeepRatio)
    End Sub

    <Fact>
    Public Sub LoadOfACutOffRecordFails()
        Dim lines() As String = Saved(NewBox()).Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Assert.False(LoadInto(NewBox(), String.Join(vbLf, lines, 0, 8)))
    End Sub

    <Fact>
    Public Sub PreSaveImportsTheImageAndSaveWritesItsRelativePath()
        Dim outside As String = Path.Combine(NewKernel().ProjectFolder, "back.png")
        File.WriteAllBytes(outside, {1, 2, 3})
        Dim kernel As CLMKernel = NewKernel()
        Dim box As OBJBox = NewBox(kernel)
        box.m_BodyBGFilename = outside
        box.PreSave()
        Dim imported As String = Path.Combine(kernel.ProjectFolder, "IMAGES", "back.png")
        Assert.Equal(imported, box.m_BodyBGFilename)
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, File.ReadAllBytes(imported))
        Assert.Contains("135 14 5 0 0 IMAGES/back.png" & Environment.NewLine, Saved(box))
    End Sub
End Class
