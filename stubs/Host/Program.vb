' Stand-in for the host program: its command line. See the README.
Module Program
    Private Const Usage As String = "usage: Host edit PAGE | render PAGE OUT.png | export PAGE OUT.html | bag PAGE NAME FILE.json"

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Dim command As String = If(args.Length > 0, args(0), "")
        Try
            If command = "edit" AndAlso args.Length = 2 Then
                Dim page As Page
                If File.Exists(args(1)) Then
                    page = Page.Load(args(1))
                Else
                    page = New Page(args(1))
                    page.InsertBox()
                End If
                Application.Run(New EditorForm(page))
                Return 0
            End If
            If args.Length < 2 OrElse Not File.Exists(args(1)) Then Return ShowUsage()
            If command = "render" AndAlso args.Length = 3 Then
                Page.Load(args(1)).Render(args(2))
            ElseIf command = "export" AndAlso args.Length = 3 Then
                Page.Load(args(1)).Export(args(2))
            ElseIf command = "bag" AndAlso args.Length = 4 AndAlso File.Exists(args(3)) Then
                Dim page As Page = Page.Load(args(1))
                Dim target As PageBox = page.Find(args(2))
                If target Is Nothing Then Return ShowUsage()
                target.Box.ApplyPropertyBag(File.ReadAllText(args(3)))
                page.Save()
            Else
                Return ShowUsage()
            End If
        Catch ex As InvalidDataException
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    Private Function ShowUsage() As Integer
        Console.Error.WriteLine(Usage)
        Return 2
    End Function
End Module
