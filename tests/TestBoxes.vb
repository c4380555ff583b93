''' <summary>Builds pages and boxes with the host program's own page code.</summary>
Module TestBoxes
    ''' <summary>A new page whose file lies in a new empty folder.</summary>
    Function NewPage() As Host.Page
        Dim folder As String = Path.Combine(Path.GetTempPath(), "evbero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return New Host.Page(Path.Combine(folder, "page.txt"))
    End Function

    ''' <summary>A box inserted the way the host inserts one, into a new page unless one is given.</summary>
    Function NewBox(Optional ByVal page As Host.Page = Nothing) As OBJBox
        Return If(page, NewPage()).InsertBox().Box
    End Function

    ''' <summary>The box drawn with Draw on a transparent bitmap of its own size.</summary>
    Function Drawn(ByVal box As OBJBox) As Bitmap
        Dim bmp As New Bitmap(300, 250, Imaging.PixelFormat.Format32bppArgb)
        box.Draw(Graphics.FromImage(bmp), 0, 0, 300, 250)
        Return bmp
    End Function

    ''' <summary>Saves a 100 x 50 all-red image at the path, making its folder.</summary>
    Sub SaveRedImage(ByVal file As String)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using red As New Bitmap(100, 50)
            Graphics.FromImage(red).Clear(Color.Red)
            red.Save(file)
        End Using
    End Sub

    ''' <summary>Gives every setting of the box a value other than its default.</summary>
    Sub Customise(ByVal box As OBJBox, ByVal image As String)
        box.m_Shape = 3 : box.m_ShapeRoundness = 7 : box.m_BorderThickness = 2
        box.m_BorderColor = "ARGB:FF112233" : box.m_ShadowColor = "GlobalColor3"
        box.m_BodyGradientColor1 = "GlobalColor2" : box.m_BodyGradientColor2 = "ARGB:80FFFFFF"
        box.m_LightAngle = 45 : box.m_Elevation = 6 : box.m_ShadowBlur = 3 : box.m_BodyGradientStyle = 5
        box.m_BodyBGBitmapKeepRatio = OBJBox.BgBitmapKeepRatio : box.m_BodyBGFilename = image
        box.m_Header = True : box.m_HeaderHeight = 20 : box.m_HeaderGradientStyle = 1
        box.m_HeaderGradientColor1 = "GlobalColor1" : box.m_HeaderGradientColor2 = "GlobalColor3"
        box.m_Footer = True : box.m_FooterHeight = 12 : box.m_FooterGradientStyle = 2
        box.m_FooterGradientColor1 = "GlobalColor4" : box.m_FooterGradientColor2 = "ARGB:FF00FF00"
    End Sub

    ''' <summary>The box's own lines, as Save writes them.</summary>
    Function Saved(ByVal box As OBJBox) As String
        Dim text As New StringWriter
        box.Save(New KernFileIO.KernFileIO(text))
        Return text.ToString()
    End Function

    Function LoadInto(ByVal box As OBJBox, ByVal lines As String) As Boolean
        Return box.Load(New KernFileIO.KernFileIO(New StringReader(lines)))
    End Function
End Module
