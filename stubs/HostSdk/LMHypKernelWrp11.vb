' Stand-in for the host program's library LMHypKernelWrp11 (its page objects and its kernel), which
' cannot be had: only the members the plug-in calls, written from those calls. See the README.
Namespace LMHypKernelWrp11

    ''' <summary>
    ''' The host's page object: its name, size, layout flags, paddings and the names of the host
    ''' objects placed inside it.
    ''' </summary>
    Public Class CLMObject
        Public objectname As String
        Public w As Integer
        Public h As Integer
        Public dllname As String = ""
        Public floating As Integer
        Public display As Integer
        Public autoheight As Boolean
        Public IsCanBeParent As Boolean
        Public PaddingLeft As Integer
        Public PaddingTop As Integer
        Public PaddingRight As Integer
        Public PaddingBottom As Integer
        Public ReadOnly Children As New List(Of String)
        ''' <summary>The plug-in object that manages this one; set when the plug-in takes it in Init.</summary>
        Public Manager As KernelManageObject.CLMManageObject
        Private ReadOnly m_kernel As CLMKernel

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String)
            m_kernel = kernel
            objectname = name
            kernel.Objects.Add(Me)
        End Sub

        Public Function ChildCount() As Integer
            Return Children.Count
        End Function

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub GetEventsName(ByRef names() As String)
            names = {"OnClick", "OnMouseOver", "OnMouseOut"}
        End Sub

        Public Sub GetEventsDescription(ByRef descriptions() As String)
            descriptions = {"When the object is clicked", "When the pointer enters the object", "When the pointer leaves the object"}
        End Sub
    End Class

    ''' <summary>
    ''' The host's kernel for one project, whose folder is the folder of the current page file.
    ''' </summary>
    Public Class CLMKernel
        Public Shared ReadOnly Palette() As Color = {Color.FromArgb(51, 102, 153), Color.FromArgb(230, 230, 230), Color.FromArgb(255, 153, 0), Color.Black}

        Public PageFilename As String
        Public PageVersion As String = "9.0.0.0"
        Public HTMLName As String = ""
        Public Language As String = "en-US"
        Public ReadOnly Objects As New List(Of CLMObject)
        ''' <summary>The undo steps pushed so far, one object name each.</summary>
        Public ReadOnly UndoSteps As New List(Of String)
        ''' <summary>Raised after an object has regenerated its picture, so that views repaint.</summary>
        Public Event PropertyChanged(ByVal objectName As String)

        Public Sub New(ByVal pageFile As String)
            PageFilename = Path.GetFullPath(pageFile)
        End Sub

        Public ReadOnly Property ProjectFolder As String
            Get
                Return Path.GetDirectoryName(PageFilename)
            End Get
        End Property

        Public Function GetCurPageVersion() As Double
            Return VersionStringToDouble(PageVersion)
        End Function

        ''' <summary>"a.b.c.d" as a number that orders versions part by part (each part below 1000).</summary>
        Public Function VersionStringToDouble(ByVal version As String) As Double
            Dim result As Double = 0
            Dim parts() As String = version.Split("."c)
            For i As Integer = 0 To 3
                result *= 1000
                If i < parts.Length Then result += CDbl(parts(i))
            Next
            Return result
        End Function

        Public Function GetCurrentPageFilename() As String
            Return PageFilename
        End Function

        Public Sub GetCurrentHTMLName(ByRef name As String)
            name = HTMLName
        End Sub

        Public Sub GetAppliactionLanguage(ByRef culture As String)
            culture = Language
        End Sub

        Public Function FileToAbsolutePath(ByVal file As String) As String
            Return Path.GetFullPath(Path.Combine(ProjectFolder, file))
        End Function

        Public Function FileToRelatifPath(ByVal file As String) As String
            Return RelativePath(ProjectFolder, file)
        End Function

        ''' <summary>The path of file as seen from folder, with "/" between its parts.</summary>
        Friend Shared Function RelativePath(ByVal folder As String, ByVal file As String) As String
            Dim folderUri As New Uri(Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar)
            Return Uri.UnescapeDataString(folderUri.MakeRelativeUri(New Uri(Path.GetFullPath(file))).ToString())
        End Function

        ''' <summary>Reports a missing file as a warning on standard error; True when it exists.</summary>
        Public Function CheckFile(ByVal file As String, ByVal kind As Integer, ByVal level As Integer, ByVal page As String, ByVal objectName As String, ByVal message As String) As Boolean
            If System.IO.File.Exists(file) Then Return True
            Console.Error.WriteLine("Warning: " & page & ", " & objectName & ": " & message & " (" & file & ")")
            Return False
        End Function

        ''' <summary>
        ''' Copies file into the project's subfolder and points file at the copy; a missing file
        ''' stays as it is.
        ''' </summary>
        Public Sub ImportFileToProject(ByRef file As String, ByVal folder As String)
            If Not System.IO.File.Exists(file) Then Return
            Dim target As String = Path.Combine(ProjectFolder, folder, Path.GetFileName(file))
            If Path.GetFullPath(file) <> target Then
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                System.IO.File.Copy(file, target, True)
            End If
            file = target
        End Sub

        ''' <summary>
        ''' Decodes "ARGB:AARRGGBB" or "GlobalColorN" (the Nth palette colour); alpha runs from 0 to
        ''' 1 and index is the palette index, or -1. An unknown colour is transparent black.
        ''' </summary>
        Public Function FindColorInPalette(ByVal colour As String, ByRef alpha As Double, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer, ByRef index As Integer, ByVal flag As Integer) As Boolean
            Dim c As Color = Color.Transparent
            Dim argb As Integer
            index = -1
            If colour.StartsWith("ARGB:") AndAlso Integer.TryParse(colour.Substring(5), Globalization.NumberStyles.HexNumber, Nothing, argb) Then
                c = Color.FromArgb(argb)
            ElseIf colour.StartsWith("GlobalColor") AndAlso Integer.TryParse(colour.Substring(11), index) AndAlso index >= 1 AndAlso index <= Palette.Length Then
                index -= 1
                c = Palette(index)
            Else
                index = -1
            End If
            alpha = c.A / 255
            r = c.R : g = c.G : b = c.B
            Return c <> Color.Transparent
        End Function

        ''' <summary>The named object regenerates its picture, then the views are told to repaint.</summary>
        Public Sub ReflectPropertyChange(ByVal objectName As String)
            For Each obj As CLMObject In Objects
                If obj.objectname = objectName AndAlso obj.Manager IsNot Nothing Then obj.Manager.ReGenerate()
            Next
            RaiseEvent PropertyChanged(objectName)
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal flag As Boolean)
            UndoSteps.Add(obj.objectname)
        End Sub
    End Class
End Namespace
