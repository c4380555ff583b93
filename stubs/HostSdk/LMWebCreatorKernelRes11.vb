' Stand-in for the host program's library LMWebCreatorKernelRes11 (shared helpers, property-grid
' base class and controls of its plug-ins), which cannot be had: only the members the plug-in
' calls, written from those calls. See the README.
Imports System.ComponentModel
Imports LMHypKernelWrp11

Namespace LMWebCreatorKernelRes11

    ''' <summary>
    ''' Base of a plug-in's property-grid class. The paddings are kept on the host object and hidden
    ''' from the grid unless a plug-in shows them.
    ''' </summary>
    Public Class ClassBasePropertiesObject
        Private m_objectbase As CLMObject

        Public Sub SetObjectBase(ByVal obj As CLMObject)
            m_objectbase = obj
        End Sub

        ''' <summary>Sets all four paddings; reads the left one.</summary>
        <Browsable(False)>
        Public Overridable Property Padding As Integer
            Get
                Return m_objectbase.PaddingLeft
            End Get
            Set(ByVal value As Integer)
                Padding_Left = value : Padding_Top = value : Padding_Right = value : Padding_Bottom = value
            End Set
        End Property

        <Browsable(False)>
        Public Overridable Property Padding_Left As Integer
            Get
                Return m_objectbase.PaddingLeft
            End Get
            Set(ByVal value As Integer)
                m_objectbase.PaddingLeft = Math.Max(0, value)
            End Set
        End Property

        <Browsable(False)>
        Public Overridable Property Padding_Top As Integer
            Get
                Return m_objectbase.PaddingTop
            End Get
            Set(ByVal value As Integer)
                m_objectbase.PaddingTop = Math.Max(0, value)
            End Set
        End Property

        <Browsable(False)>
        Public Overridable Property Padding_Right As Integer
            Get
                Return m_objectbase.PaddingRight
            End Get
            Set(ByVal value As Integer)
                m_objectbase.PaddingRight = Math.Max(0, value)
            End Set
        End Property

        <Browsable(False)>
        Public Overridable Property Padding_Bottom As Integer
            Get
                Return m_objectbase.PaddingBottom
            End Get
            Set(ByVal value As Integer)
                m_objectbase.PaddingBottom = Math.Max(0, value)
            End Set
        End Property
    End Class

    ''' <summary>A property-grid category named by its key.</summary>
    Public Class GlobalizedCategoryAttribute
        Inherits CategoryAttribute

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class VBHelpers
        ''' <summary>
        ''' Keeps finalFile when it already has tmpFile's bytes, else replaces it; deletes tmpFile and
        ''' returns finalFile's URL relative to the folder of the HTML file being exported.
        ''' </summary>
        Public Function OptimiseFileCompare(ByVal kernel As CLMKernel, ByVal finalFile As String, ByVal tmpFile As String) As String
            If File.Exists(tmpFile) Then
                If Not File.Exists(finalFile) OrElse Not File.ReadAllBytes(finalFile).SequenceEqual(File.ReadAllBytes(tmpFile)) Then
                    File.Copy(tmpFile, finalFile, True)
                End If
                File.Delete(tmpFile)
            End If
            Dim html As String = ""
            kernel.GetCurrentHTMLName(html)
            Return CLMKernel.RelativePath(Path.GetDirectoryName(Path.GetFullPath(html)), finalFile)
        End Function

        ''' <summary>The host gives a panel's controls its own look; the stand-in keeps them as they are.</summary>
        Public Shared Sub LMInitControls(ByVal controls As Control.ControlCollection)
        End Sub
    End Class

    ''' <summary>An image file, read without keeping the file locked. A missing file draws nothing.</summary>
    Public Class CBmp
        Implements IDisposable
        Private m_bmp As Bitmap

        Public Sub New(ByVal filename As String)
            If Not File.Exists(filename) Then Return
            Using stream As New MemoryStream(File.ReadAllBytes(filename)), img As Image = Image.FromStream(stream)
                m_bmp = New Bitmap(img)
            End Using
        End Sub

        ''' <summary>The largest rectangle of the image's proportions, centred in w x h.</summary>
        Public Sub GetBmpBestFitRect(ByVal w As Integer, ByVal h As Integer, ByRef rect As Rectangle)
            If m_bmp Is Nothing Then rect = Rectangle.Empty : Return
            Dim scale As Double = Math.Min(w / m_bmp.Width, h / m_bmp.Height)
            Dim fitW As Integer = CInt(m_bmp.Width * scale)
            Dim fitH As Integer = CInt(m_bmp.Height * scale)
            rect = New Rectangle((w - fitW) \ 2, (h - fitH) \ 2, fitW, fitH)
        End Sub

        Public Sub Draw(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            If m_bmp IsNot Nothing Then g.DrawImage(m_bmp, x, y, w, h)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_bmp IsNot Nothing Then m_bmp.Dispose()
        End Sub
    End Class

    Public Class ClassOpenFile
        Public m_kernel As CLMKernel

        ''' <summary>Asks for an image file, starting at current; "" when cancelled.</summary>
        Public Function GetImageFile(ByVal owner As IWin32Window, ByVal current As String, ByVal flag As Boolean) As String
            Using dlg As New OpenFileDialog
                dlg.Filter = "Images|*.png;*.jpg;*.jpeg;*.gif;*.bmp|All files|*.*"
                If current <> "" Then
                    dlg.InitialDirectory = Path.GetDirectoryName(current)
                    dlg.FileName = Path.GetFileName(current)
                ElseIf m_kernel IsNot Nothing Then
                    dlg.InitialDirectory = m_kernel.ProjectFolder
                End If
                If dlg.ShowDialog(owner) = DialogResult.OK Then Return dlg.FileName
            End Using
            Return ""
        End Function
    End Class

    Public Class Util
    End Class

    ''' <summary>
    ''' A label (the control's Text) and an editable combo of the project palette's colour names;
    ''' Couleur is the colour string. SettingChanged is raised when the user picks a colour, or
    ''' types one and leaves the combo.
    ''' </summary>
    Public Class UCLibColorCombo
        Inherits UserControl
        Public WithEvents Combo As New ComboBox
        Private ReadOnly m_label As New Label With {.AutoSize = True, .Top = 4}
        Public Event SettingChanged()
        Public Property CheckBoxTrans As Boolean
        Public Property HideTrans As Boolean
        Public Property NoPalette As Boolean
        Private m_couleur As String = ""

        Public Sub New()
            Controls.Add(m_label)
            Controls.Add(Combo)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            m_label.Text = Text
        End Sub

        Public Property LabelOffsetX As Integer
            Get
                Return m_label.Left
            End Get
            Set(ByVal value As Integer)
                m_label.Left = value
            End Set
        End Property

        ''' <summary>Where the combo starts, or further right when the label is wider.</summary>
        Public Property ComboOffsetX As Integer

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Combo.Left = Math.Max(ComboOffsetX, m_label.Right + 4)
            Combo.Width = Math.Max(0, Width - Combo.Left)
        End Sub

        Public Sub Init(ByVal kernel As CLMKernel)
            Combo.Items.Clear()
            If NoPalette Then Return
            For i As Integer = 1 To CLMKernel.Palette.Length
                Combo.Items.Add("GlobalColor" & i)
            Next
        End Sub

        Public Property Couleur As String
            Get
                Return m_couleur
            End Get
            Set(ByVal value As String)
                m_couleur = value
                Combo.Text = value
            End Set
        End Property

        Private Sub Combo_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Combo.SelectedIndexChanged, Combo.Validated
            If Combo.Text = m_couleur Then Return
            m_couleur = Combo.Text
            RaiseEvent SettingChanged()
        End Sub
    End Class
End Namespace
