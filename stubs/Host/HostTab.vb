' Stand-in for the host program's standard object tabs (options, actions, roll-over, position,
' link): it shows in a label what the plug-in hands it. See the README.
Public Class HostTab
    Inherits Label

    Public Sub New()
        Dock = DockStyle.Fill
    End Sub

    Public Sub Init(ByVal obj As CLMObject, ByVal preset As String, Optional ByVal flag1 As Boolean = False, Optional ByVal flag2 As Boolean = False,
                    Optional ByVal events() As String = Nothing, Optional ByVal descriptions() As String = Nothing)
        Text = "Object: " & obj.objectname & vbLf & "Preset: " & preset & vbLf & "Flags: " & flag1 & ", " & flag2
        For i As Integer = 0 To If(events, {}).Length - 1
            Text &= vbLf & events(i) & ": " & descriptions(i)
        Next
    End Sub

    Public Sub InitTP(ByVal obj As CLMObject, ByVal ParamArray flags() As Boolean)
        Text = "Object: " & obj.objectname & vbLf & "Flags: " & String.Join(", ", flags)
    End Sub
End Class
