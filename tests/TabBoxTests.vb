Imports System.Reflection

Public Class TabBoxTests
    ''' <summary>Shows the box's panel on a tab page of a form, as the host does.</summary>
    Private Shared Function ShowPanel(ByVal box As OBJBox) As TabBox
        ' The tab page sits in a form as it would in the host, and ShowTabElement is expected to
        ' add the panel as the page's first control.
        Dim form As New Form
        Dim tabs As New TabControl
        Dim page As New TabPage("Box")
        tabs.TabPages.Add(page)
        form.Controls.Add(tabs)
        box.ShowTabElement(page)
        Return CType(page.Controls(0), TabBox)
    End Function

    Private Shared Function Find(Of T As Control)(ByVal panel As TabBox, ByVal name As String) As T
        ' The search also covers nested controls and takes the first match; a missing name throws
        ' on the empty array.
        Return CType(panel.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's protected event method, as the user's key or focus change does.</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal args As EventArgs)
        ' OnKeyUp, OnLostFocus and OnClick are protected members of Control, so they are reached
        ' by reflection instead of by real input.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {args})
    End Sub

    Private Shared Function BoxWithOwnPanel() As OBJBox
        Dim box As OBJBox = NewBox()
        ' Boxes with the same dllname share one cached panel, as the last test shows, so a fresh
        ' GUID gives this box a panel of its own.
        box.m_objectwrp.dllname = Guid.NewGuid().ToString()
        Return box
    End Function

    <Fact>
    Public Sub ShowTabElementFillsThePanelFromTheBox()
        Dim box As OBJBox = BoxWithOwnPanel()
        ' Elevation 0 must disable the shadow panel and clear the shadow check box.
        box.m_Shape = 4 : box.m_ShapeRoundness = 9 : box.m_LightAngle = 30 : box.m_Elevation = 0
        Dim panel As TabBox = ShowPanel(box)
        Assert.Equal(4, Find(Of ComboBox)(panel, "cbShape").SelectedIndex)
        Assert.Equal("Diamond", Find(Of ComboBox)(panel, "cbShape").Text)
        Assert.Equal("9", Find(Of TextBox)(panel, "txtCornerRoundness").Text)
        Assert.Equal("30", Find(Of TextBox)(panel, "txtLightAngle").Text)
        Assert.False(Find(Of Panel)(panel, "Panel1").Enabled)
        Assert.False(Find(Of CheckBox)(panel, "chkShadow").Checked)
    End Sub

    <Fact>
    Public Sub CommittingAFieldWritesTheBoxOnceAndEscapePutsItBack()
        Dim box As OBJBox = BoxWithOwnPanel()
        Dim kernel As CLMKernel = Nothing
        box.m_objectwrp.GetKernel(kernel)
        Dim reflected As Integer = 0
        ' Counts the kernel's change notifications, so the test can see that each commit is
        ' reported exactly once.
        AddHandler kernel.PropertyChanged, Sub(name) reflected += 1
        Dim panel As TabBox = ShowPanel(box)
        Dim field As TextBox = Find(Of TextBox)(panel, "txtCornerRoundness")

        field.Text = "12"
        Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal(12, box.m_ShapeRoundness)
        Assert.Equal({"Box1"}, kernel.UndoSteps)
        ' Enter commits the text, adding one undo step named after the box and one notification.
        Assert.Equal(1, reflected)

        Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' Enter on an unchanged value adds no second undo step.
        Assert.Single(kernel.UndoSteps)

        field.Text = "abc"
        Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' Text that is not a number leaves both the box and the undo list untouched.
        Assert.Equal(12, box.m_ShapeRoundness)
        Assert.Single(kernel.UndoSteps)

        Raise(field, "OnKeyUp", New KeyEventArgs(Keys.Escape))
        ' Escape puts the box's value back in place of the rejected text.
        Assert.Equal("12", field.Text)

        Dim height As TextBox = Find(Of TextBox)(panel, "txtFooterHeight")
        height.Text = "22"
        Raise(height, "OnLostFocus", EventArgs.Empty)
        ' Losing focus also commits the field, which adds a second undo step.
        Assert.Equal(22, box.m_FooterHeight)
        Assert.Equal(2, kernel.UndoSteps.Count)
    End Sub

    <Fact>
    Public Sub ShapeShadowHeaderColourAndDeleteControlsWriteTheBox()
        Dim box As OBJBox = BoxWithOwnPanel()
        box.m_BodyBGFilename = "/images/back.png"
        Dim panel As TabBox = ShowPanel(box)

        Find(Of ComboBox)(panel, "cbShape").SelectedIndex = 2
        Assert.Equal(2, box.m_Shape)
        ' Selecting shape 2 writes it to the box at once and disables the roundness field and its
        ' label.
        Assert.False(Find(Of TextBox)(panel, "txtCornerRoundness").Enabled)
        Assert.False(Find(Of Label)(panel, "LabelRoundess").Enabled)

        Dim shadow As CheckBox = Find(Of CheckBox)(panel, "chkShadow")
        shadow.Checked = False
        Assert.Equal({0, 0}, {box.m_Elevation, box.m_ShadowBlur})
        Assert.False(Find(Of Panel)(panel, "Panel1").Enabled)
        shadow.Checked = True
        ' Unchecking the shadow zeroes elevation and blur, and checking it again sets them to 14
        ' and 5.
        Assert.Equal({14, 5}, {box.m_Elevation, box.m_ShadowBlur})
        Assert.True(Find(Of Panel)(panel, "Panel1").Enabled)

        Find(Of CheckBox)(panel, "chbHeader").Checked = True
        Assert.True(box.m_Header)
        Assert.True(Find(Of Panel)(panel, "PanelHeader").Enabled)

        panel.UcLibBorderColor.Combo.SelectedIndex = 2
        ' Index 2 of the border colour list gives GlobalColor3.
        Assert.Equal("GlobalColor3", box.m_BorderColor)

        Raise(Find(Of Button)(panel, "ButDelete"), "OnClick", EventArgs.Empty)
        ' The delete button clears both the stored image file and the text field that shows it.
        Assert.Equal("", box.m_BodyBGFilename)
        Assert.Equal("", Find(Of TextBox)(panel, "txtFilename").Text)
    End Sub

    <Fact>
    Public Sub ASecondBoxReusesTheCachedPanelWithItsOwnValues()
        Dim page As Host.Page = NewPage()
        Dim first As OBJBox = NewBox(page)
        first.m_objectwrp.dllname = Guid.NewGuid().ToString()
        Dim second As OBJBox = NewBox(page)
        second.m_objectwrp.dllname = first.m_objectwrp.dllname
        second.m_BorderThickness = 6

        Dim panel As TabBox = ShowPanel(first)
        Assert.Same(panel, ShowPanel(second))
        Assert.Equal("6", Find(Of TextBox)(panel, "txtBorderThickness").Text)
        Find(Of TextBox)(panel, "txtBorderThickness").Text = "7"
        Raise(Find(Of TextBox)(panel, "txtBorderThickness"), "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' The shared panel shows the second box's values and writes only to that box; the first
        ' keeps its thickness of 1.
        Assert.Equal({7, 1}, {second.m_BorderThickness, first.m_BorderThickness})
    End Sub
End Class
