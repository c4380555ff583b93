''' <summary>The plug-in's jobs that the host's calls reach: insert, duplicate, property bag, tabs.</summary>
Public Class HostJobTests
    ''' <summary>A host tab that keeps what the plug-in hands it.</summary>
    Public Class RecordingTab
        ''' <summary>
        ''' Init stores its arguments here. The tests read the object at index 0 and the event names
        ''' and descriptions at 4 and 5.
        ''' </summary>
        Public Given() As Object
        Public Property Visible As Boolean

        Public Sub Init(ByVal ParamArray args() As Object)
            Given = args
        End Sub
    End Class

    <Fact>
    Public Sub InitMakesABlockThatHoldsChildren()
        Dim pb As Host.PageBox = NewPage().InsertBox()
        Assert.Equal({1, 0}, {pb.Obj.display, pb.Obj.floating})
        Assert.False(pb.Obj.autoheight)
        Assert.True(pb.Obj.IsCanBeParent)
        Assert.True(pb.Box.SupportsApparition)
        Assert.IsType(Of BoxPropertyClass)(pb.Box.GetPropertyClass())
    End Sub

    <Fact>
    Public Sub DuplicateCopiesEverySetting()
        Dim page As Host.Page = NewPage()
        Dim source As OBJBox = NewBox(page)
        Customise(source, Path.Combine(page.Kernel.ProjectFolder, "back.png"))
        ' Comparing the saved text covers every field Save writes, so any setting the duplicate
        ' lost would show up here.
        Assert.Equal(Saved(source), Saved(page.Duplicate(page.Boxes(0)).Box))
    End Sub

    <Fact>
    Public Sub ThePropertyBagSetsTheImageFileAndNullKeepsIt()
        Dim page As Host.Page = NewPage()
        Dim box As OBJBox = NewBox(page)
        ' Drawing first checks that a box already drawn picks up the new image afterwards.
        Drawn(box)
        Dim image As String = Path.Combine(page.Kernel.ProjectFolder, "pics", "back one.png")
        SaveRedImage(image)
        ' The relative name, with a forward slash and a space, resolves under the project folder.
        ' The value NULL then leaves the file as it was.
        box.ApplyPropertyBag("{""imgFile"":""pics/back one.png""}")
        Assert.Equal(image, box.m_BodyBGFilename)
        ' The box drawn before the bag shows the new image from then on.
        Assert.Equal(Color.Red.ToArgb(), Drawn(box).GetPixel(144, 119).ToArgb())
        box.ApplyPropertyBag("{""imgFile"":""NULL""}")
        Assert.Equal(image, box.m_BodyBGFilename)
    End Sub

    <Fact>
    Public Sub SetTabActionsHandsTheTabTheObjectsEvents()
        Dim box As OBJBox = NewBox()
        Dim tab As New RecordingTab
        box.SetTabActions(tab)
        Dim names() As String = Nothing
        Dim descriptions() As String = Nothing
        box.m_objectwrp.GetEventsName(names)
        box.m_objectwrp.GetEventsDescription(descriptions)
        Assert.Same(box.m_objectwrp, tab.Given(0))
        ' The tab must receive the same event names and descriptions the object reports, and it
        ' must be made visible.
        Assert.Equal(names, tab.Given(4))
        Assert.Equal(descriptions, tab.Given(5))
        Assert.True(tab.Visible)
    End Sub
End Class
