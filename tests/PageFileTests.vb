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
End Class
