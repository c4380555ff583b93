''' <summary>Builds boxes the way the host does: a host object of a kernel, then Init.</summary>
Module TestBoxes
    ''' <summary>A kernel whose page file lies in a new empty folder.</summary>
    Function NewKernel() As CLMKernel
        Dim folder As String = Path.Combine(Path.GetTempPath(), "evbero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return New CLMKernel(Path.Combine(folder, "page.txt"))
    End Function

    Function NewBox(Optional ByVal kernel As CLMKernel = Nothing, Optional ByVal name As String = "box1") As OBJBox
        Dim obj As New CLMObject(If(kernel, NewKernel()), name)
        obj.dllname = "EvbeRo.dll"
        obj.w = 300 : obj.h = 250
        Dim box As New OBJBox
        box.Init(obj)
        Return box
    End Function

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
