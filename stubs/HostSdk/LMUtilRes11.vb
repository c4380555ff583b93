' Stand-in for the host program's library LMUtilRes11 (small shared controls), which cannot be had.
' See the README.
Namespace LMUtilRes11

    ''' <summary>A text box that holds a file path.</summary>
    Public Class LMPathBox
        Inherits TextBox
    End Class

    ''' <summary>A separator: an etched horizontal line across the control.</summary>
    Public Class LMShadowLine
        Inherits Control

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ControlPaint.DrawBorder3D(e.Graphics, 0, Height \ 2 - 1, Width, 2, Border3DStyle.Etched, Border3DSide.Top)
        End Sub
    End Class
End Namespace
