' Stand-in for the host program: a page of boxes, read from and written to the host's page file,
' rendered and exported the way the host drives the plug-in. See the README.

''' <summary>One box of a page: the host's object, the plug-in object and the host's own fields.</summary>
Public Class PageBox
    Public Obj As CLMObject
    Public Box As OBJBox
    Public X As Integer
    Public Y As Integer
    Public Frame As Boolean

    Public ReadOnly Property Name As String
        Get
            Return Obj.objectname
        End Get
    End Property
End Class

Public Class Page
    ''' <summary>The version the host writes at the top of the pages it saves.</summary>
    Public Const HostVersion As String = "9.0.0.0"
    Public ReadOnly Kernel As CLMKernel
    Public ReadOnly Boxes As New List(Of PageBox)

    ''' <summary>A new, empty page that will be saved to file.</summary>
    Public Sub New(ByVal file As String)
        Kernel = New CLMKernel(file)
    End Sub

    ''' <summary>Reads a page; a box that cannot be read throws InvalidDataException naming it.</summary>
    Public Shared Function Load(ByVal file As String) As Page
        Dim page As New Page(file)
        Using reader As New StreamReader(file)
            page.Kernel.PageVersion = reader.ReadLine()
            Dim fio As New KernFileIO.KernFileIO(reader)
            Dim marker As String = reader.ReadLine()
            Do While marker IsNot Nothing
                If marker.Trim() <> "" Then page.LoadBox(marker, reader.ReadLine(), reader, fio)
                marker = reader.ReadLine()
            Loop
        End Using
        Return page
    End Function

    ''' <summary>The host's line: name x y w h autoheight frame paddings (l t r b) children...</summary>
    Private Sub LoadBox(ByVal marker As String, ByVal hostLine As String, ByVal reader As TextReader, ByVal fio As KernFileIO.KernFileIO)
        Dim fields() As String = If(hostLine, "").Split(" "c)
        Try
            Dim pb As PageBox = Add(New OBJBox, fields(0), CInt(fields(3)), CInt(fields(4)))
            pb.X = CInt(fields(1)) : pb.Y = CInt(fields(2))
            pb.Obj.autoheight = fields(5) = "1"
            pb.Frame = fields(6) = "1"
            pb.Obj.PaddingLeft = CInt(fields(7)) : pb.Obj.PaddingTop = CInt(fields(8))
            pb.Obj.PaddingRight = CInt(fields(9)) : pb.Obj.PaddingBottom = CInt(fields(10))
            pb.Obj.Children.AddRange(fields.Skip(11))
            If marker = pb.Box.SetPageMarkerTag() AndAlso pb.Box.Load(fio) AndAlso reader.ReadLine() = "}" Then Return
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is IndexOutOfRangeException
        End Try
        Throw New InvalidDataException("Box " & fields(0) & " could not be read from " & Kernel.PageFilename)
    End Sub

    ''' <summary>A host object for a new plug-in object, then the plug-in's Init.</summary>
    Private Function Add(ByVal box As OBJBox, ByVal name As String, ByVal w As Integer, ByVal h As Integer) As PageBox
        Dim obj As New CLMObject(Kernel, name) With {.w = w, .h = h, .dllname = GetType(OBJBox).Assembly.ManifestModule.Name}
        box.Init(obj)
        Dim pb As New PageBox With {.Obj = obj, .Box = box, .X = 20 + 30 * Boxes.Count, .Y = 20 + 30 * Boxes.Count}
        Boxes.Add(pb)
        Return pb
    End Function

    ''' <summary>Inserts a box named after its preset with the first free number, sized by GetDefaultWH.</summary>
    Public Function InsertBox() As PageBox
        Dim box As New OBJBox
        Dim n As Integer = 1
        Do While Find(box.GetPresetName() & n) IsNot Nothing
            n += 1
        Loop
        Dim w, h As Integer
        box.GetDefaultWH(w, h)
        Return Add(box, box.GetPresetName() & n, w, h)
    End Function

    Public Function Duplicate(ByVal source As PageBox) As PageBox
        Dim pb As PageBox = InsertBox()
        pb.Box.CopyFrom(source.Box)
        Return pb
    End Function

    Public Function Find(ByVal name As String) As PageBox
        Return Boxes.Find(Function(pb) pb.Name = name)
    End Function

    Public Sub Save()
        Using writer As New StreamWriter(Kernel.PageFilename)
            writer.WriteLine(HostVersion)
            Dim fio As New KernFileIO.KernFileIO(writer)
            For Each pb As PageBox In Boxes
                pb.Box.PreSave()
                writer.WriteLine(pb.Box.SetPageMarkerTag())
                Dim host() As Object = {pb.Name, pb.X, pb.Y, pb.Obj.w, pb.Obj.h, If(pb.Obj.autoheight, 1, 0), If(pb.Frame, 1, 0),
                                        pb.Obj.PaddingLeft, pb.Obj.PaddingTop, pb.Obj.PaddingRight, pb.Obj.PaddingBottom}
                writer.WriteLine(String.Join(" ", host.Concat(pb.Obj.Children)))
                pb.Box.Save(fio)
                writer.WriteLine("}")
            Next
        End Using
        Kernel.PageVersion = HostVersion
    End Sub

    ''' <summary>Each box drawn at its place and size on white.</summary>
    Public Sub Render(ByVal pngFile As String)
        Dim w As Integer = Boxes.Select(Function(pb) pb.X + pb.Obj.w).DefaultIfEmpty(1).Max()
        Dim h As Integer = Boxes.Select(Function(pb) pb.Y + pb.Obj.h).DefaultIfEmpty(1).Max()
        Using bmp As New Bitmap(w, h), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            For Each pb As PageBox In Boxes
                pb.Box.Draw(g, pb.X, pb.Y, pb.Obj.w, pb.Obj.h)
            Next
            bmp.Save(pngFile, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>One HTML file: the boxes' CSS, their layout with child divs, and their script lines;
    ''' a box whose CSS cannot be exported throws InvalidDataException naming it.</summary>
    Public Sub Export(ByVal htmlFile As String)
        Kernel.HTMLName = Path.GetFullPath(htmlFile)
        Using writer As New StreamWriter(htmlFile)
            Dim fio As New KernFileIO.KernFileIO(writer)
            writer.WriteLine("<!DOCTYPE html>")
            writer.WriteLine("<html><head><meta charset='utf-8'><title>" & Path.GetFileNameWithoutExtension(htmlFile) & "</title>")
            writer.WriteLine("<style>")
            For i As Integer = 0 To Boxes.Count - 1
                Dim pb As PageBox = Boxes(i)
                Dim rule As String = "#" & pb.Name & " {position:absolute;left:" & pb.X & "px;top:" & pb.Y & "px;width:" & pb.Obj.w & "px;height:" & pb.Obj.h & "px;}"
                Dim frameRule As String = If(pb.Frame, "#" & pb.Name & "Frame {position:relative;}", "")
                If Not pb.Box.ExportCSSObject(fio, rule, frameRule, pb.Name, i + 1, True, pb.X, pb.Y, pb.Obj.w, pb.Obj.h) Then
                    Throw New InvalidDataException("Box " & pb.Name & " could not be exported to " & htmlFile)
                End If
            Next
            writer.WriteLine("</style></head>")
            writer.WriteLine("<body>")
            For Each pb As PageBox In Boxes
                Dim tab As Integer = 0
                Dim frameStart As String = If(pb.Frame, "<div id='" & pb.Name & "Frame'>", "")
                Dim frameEnd As String = If(pb.Frame, "</div>", "")
                pb.Box.ExportHTMLLayoutObjectPre(fio, frameStart, frameEnd, "", pb.Name, tab)
                For Each child As String In pb.Obj.Children
                    writer.WriteLine("<div id='" & child & "'></div>")
                Next
                pb.Box.ExportHTMLLayoutObjectNext(fio, frameEnd, tab)
            Next
            writer.WriteLine("<script>")
            writer.WriteLine("var LMObjects = [], objindex = 0;")
            writer.WriteLine("function LMDiv(id) { return document.getElementById(id); }")
            For Each pb As PageBox In Boxes
                pb.Box.ExportToDHTML(fio, pb.Name, "'" & pb.Name & "'")
            Next
            writer.WriteLine("</script>")
            writer.WriteLine("</body></html>")
        End Using
    End Sub
End Class
