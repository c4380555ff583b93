''' <summary>
''' Checks the CSS, HTML and DHTML that a box writes, capturing the output in a StringWriter wrapped
''' by KernFileIO. ExportedBox gives the kernel an HTML file, page.html, in the project folder and
''' pads the box 10 px left and right and 5 px top and bottom. Css exports that box with the fixed
''' 300 x 250 rule at (10, 20) and returns the non-empty lines. Html brackets a child div between
''' the Pre and Next calls.
''' </summary>
Public Class ExportTests
    Private Const Rule As String = "#Box1 {position:absolute;left:10px;top:20px;width:300px;height:250px;}"

    ''' <summary>A box whose kernel exports to page.html in the project folder.</summary>
    Private Shared Function ExportedBox(ByRef kernel As CLMKernel) As OBJBox
        Dim page As Host.Page = NewPage()
        kernel = page.Kernel
        kernel.HTMLName = Path.Combine(kernel.ProjectFolder, "page.html")
        Dim box As OBJBox = NewBox(page)
        ' These paddings shrink the exported size to 300 - 10 - 10 = 280 wide and 250 - 5 - 5 =
        ' 240 high.
        box.m_objectwrp.PaddingLeft = 10 : box.m_objectwrp.PaddingRight = 10
        box.m_objectwrp.PaddingTop = 5 : box.m_objectwrp.PaddingBottom = 5
        Return box
    End Function

    Private Shared Function Css(ByVal box As OBJBox, ByVal frameRule As String) As String()
        Dim text As New StringWriter
        box.ExportCSSObject(New KernFileIO.KernFileIO(text), Rule, frameRule, "Box1", 1, True, 10, 20, 300, 250)
        ' Empty lines are dropped, so an export that writes nothing yields an empty array.
        Return text.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub ExportCSSObjectWritesThePaddedRuleAndThePicture()
        Dim kernel As CLMKernel = Nothing
        Dim box As OBJBox = ExportedBox(kernel)
        ' The padding follows the CSS order of top, right, bottom, left. The picture is named from
        ' the HTML file's name and the object name.
        Assert.Equal({"#Box1 {position:absolute;left:10px;top:20px;width:280px;height:240px;padding:5px 10px 5px 10px;background:url('images/page_Box1.png');background-repeat:no-repeat;}"}, Css(box, ""))
        Dim picture As String = Path.Combine(kernel.ProjectFolder, "images", "page_Box1.png")
        Using bmp As New Bitmap(picture)
            ' The picture keeps the full box size rather than the padded one, and no temporary
            ' file is left beside it.
            Assert.Equal(New Size(300, 250), bmp.Size)
        End Using
        Assert.False(File.Exists(Path.Combine(kernel.ProjectFolder, "images", "page_Box1tmp.png")))
    End Sub

    <Fact>
    Public Sub ExportCSSObjectFrameAndAutoHeightRules()
        Dim kernel As CLMKernel = Nothing
        Dim box As OBJBox = ExportedBox(kernel)
        Dim frame As String = "#Box1Frame {border:1px solid red;}"
        ' With a frame rule, the padding and background move into a separate Box1Childs rule,
        ' written after the frame rule.
        Assert.Equal({"#Box1 {position:absolute;left:10px;top:20px;width:280px;height:240px;}", frame,
                      "#Box1Childs {padding:5px 10px 5px 10px;width:280px;height:240px;background:url('images/page_Box1.png');background-repeat:no-repeat;}"},
                     Css(box, frame))

        box.m_objectwrp.Children.Add("text1")
        box.m_objectwrp.autoheight = True
        ' A box with children and auto height writes no CSS at all, and shape 2 makes it write
        ' some again.
        Assert.Empty(Css(box, ""))
        box.m_Shape = 2
        Assert.NotEmpty(Css(box, ""))
    End Sub

    ''' <summary>ExportHTMLLayoutObjectPre, a child's div where there are children, then Next.</summary>
    Private Shared Function Html(ByVal box As OBJBox, ByVal frame As Boolean) As String
        Dim text As New StringWriter
        Dim fio As New KernFileIO.KernFileIO(text)
        Dim tab As Integer = 0
        box.ExportHTMLLayoutObjectPre(fio, If(frame, "<div id='Box1Frame'>", ""), If(frame, "</div>", ""), "", "Box1", tab)
        If box.m_objectwrp.ChildCount() > 0 Then fio.WriteString("<div id='text1'></div>")
        box.ExportHTMLLayoutObjectNext(fio, If(frame, "</div>", ""), tab)
        Dim written As String = text.ToString()
        ' Splitting on a tag gives one more piece than there are matches, so equal lengths mean as
        ' many openings as closings.
        Assert.Equal(written.Split({"<div"}, StringSplitOptions.None).Length, written.Split({"</div>"}, StringSplitOptions.None).Length)
        Return written
    End Function

    <Fact>
    Public Sub ExportHTMLLayoutBalancesItsDivs()
        Dim kernel As CLMKernel = Nothing
        Dim box As OBJBox = ExportedBox(kernel)
        Assert.Equal("<div id='Box1'></div>" & Environment.NewLine, Html(box, False))
        Assert.Contains("Box1Childs", Html(box, True))
        box.m_objectwrp.Children.Add("text1")
        Assert.Contains("Box1'>" & Environment.NewLine & "<div id='text1'>", Html(box, False))
        Assert.Contains("<div id='Box1Frame'>", Html(box, True))
        box.m_objectwrp.autoheight = True
        Dim autoHeight As String = Html(box, True)
        ' With auto height and a frame, the output has Top, Middle and Bottom divs in that order,
        ' and the child lands before Bottom.
        Assert.True(autoHeight.IndexOf("Box1Top") < autoHeight.IndexOf("Box1Middle"))
        Assert.True(autoHeight.IndexOf("text1") < autoHeight.IndexOf("Box1Bottom"))
    End Sub

    <Fact>
    Public Sub ExportToDHTMLWritesTheLMDivLine()
        Dim text As New StringWriter
        NewBox().ExportToDHTML(New KernFileIO.KernFileIO(text), "Box1", "'Box1',1,true")
        Assert.Equal("LMObjects[objindex++] = LMDiv('Box1',1,true);" & Environment.NewLine, text.ToString())
    End Sub

    <Fact>
    Public Sub PaddingSetThroughThePropertyClassReachesTheCss()
        Dim kernel As CLMKernel = Nothing
        Dim box As OBJBox = ExportedBox(kernel)
        Dim properties As BoxPropertyClass = CType(box.GetPropertyClass(), BoxPropertyClass)
        properties.Padding = 8
        properties.Padding_Left = 2
        Dim l, t, r, b As Integer
        box.GetPadding(l, t, r, b)
        ' Padding sets all four sides, then Padding_Left overrides only the left, giving width 300
        ' - 2 - 8 = 290 and height 250 - 8 - 8 = 234.
        Assert.Equal({2, 8, 8, 8}, {l, t, r, b})
        Assert.StartsWith("#Box1 {position:absolute;left:10px;top:20px;width:290px;height:234px;padding:8px 8px 8px 2px;", Css(box, "")(0))
    End Sub
End Class
