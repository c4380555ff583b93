''' <summary>
''' Checks how Save writes a box's record and how Load reads it back, through KernFileIO over
''' in-memory text. Saved and LoadInto turn a box into its record and back again. Record edits a
''' default record's image fields so Load can be fed particular keep-ratio flags and file names.
''' </summary>
Public Class PageFileTests
    <Fact>
    Public Sub SaveThenLoadGivesTheSameSettings()
        Dim page As Host.Page = NewPage()
        ' The double space in the name checks that a file name with spaces survives the round
        ' trip.
        Dim image As String = Path.Combine(page.Kernel.ProjectFolder, "my  back image.png")
        File.WriteAllBytes(image, {0})
        Dim box As OBJBox = NewBox(page)
        Customise(box, image)
        box.m_objectwrp.IsCanBeParent = False

        Dim copy As OBJBox = NewBox(page)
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
        Dim page As Host.Page = NewPage()
        Dim kernel As CLMKernel = page.Kernel
        Dim box As OBJBox = NewBox(page)
        Dim errors As New StringWriter
        Dim before As TextWriter = Console.Error
        Console.SetError(errors)
        ' Load's warning goes to Console.Error, which is captured here and restored in Finally
        ' even if Load throws.
        Try
            Assert.True(LoadInto(box, Record("1 IMAGES/gone.png")))
        Finally
            Console.SetError(before)
        End Try
        ' A missing file is still stored under the project folder, and the warning names both the
        ' box and the page file.
        Assert.Equal(Path.Combine(kernel.ProjectFolder, "IMAGES", "gone.png"), box.m_BodyBGFilename)
        Assert.Contains("Box1", errors.ToString())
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
        ' Only the first 8 lines are kept, and Load must report failure rather than succeed.
        Assert.False(LoadInto(NewBox(), String.Join(vbLf, lines, 0, 8)))
    End Sub

    <Fact>
    Public Sub PreSaveImportsTheImageAndSaveWritesItsRelativePath()
        Dim outside As String = Path.Combine(NewPage().Kernel.ProjectFolder, "back.png")
        File.WriteAllBytes(outside, {1, 2, 3})
        Dim page As Host.Page = NewPage()
        Dim kernel As CLMKernel = page.Kernel
        Dim box As OBJBox = NewBox(page)
        box.m_BodyBGFilename = outside
        box.PreSave()
        Dim imported As String = Path.Combine(kernel.ProjectFolder, "IMAGES", "back.png")
        Assert.Equal(imported, box.m_BodyBGFilename)
        ' PreSave copies the outside file byte for byte into the IMAGES folder, and Save then
        ' writes its path relative to the project with a forward slash.
        Assert.Equal({CByte(1), CByte(2), CByte(3)}, File.ReadAllBytes(imported))
        Assert.Contains("135 14 5 0 0 IMAGES/back.png" & Environment.NewLine, Saved(box))
    End Sub
End Class
