' Stand-in for the host program's library KernelManageObject (the base class of a plug-in object),
' which cannot be had: only the members the plug-in overrides or calls. See the README.
Imports LMHypKernelWrp11

Namespace KernelManageObject

    Public Class CLMManageObject
        ''' <summary>One settings panel per plug-in, keyed by dllname and shared by its objects.</summary>
        Public Shared m_tabelems As New Dictionary(Of String, Control)
        Public SupportsApparition As Boolean
        Private m_wrp As CLMObject

        ''' <summary>The host object this plug-in object manages; setting it ties the two together.</summary>
        Public Property m_privateobjectwrp As CLMObject
            Get
                Return m_wrp
            End Get
            Set(ByVal value As CLMObject)
                m_wrp = value
                If value IsNot Nothing Then value.Manager = Me
            End Set
        End Property

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return m_wrp.objectname
            End Get
        End Property

        Public Overridable Function OnActivated() As Boolean
            Return True
        End Function

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Sub PreSave()
        End Sub

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        ''' <summary>Writes the object's CSS rule, and the frame's rule when there is one.</summary>
        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            fio.WriteString(strCSSObj)
            If strCSSFrame <> "" Then fio.WriteString(strCSSFrame)
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectNext(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameEnd As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Sub ReGenerate()
        End Sub

        Public Overridable Function GetPropertyClass() As Object
            Return Nothing
        End Function

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub SetTabOptions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabActions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabRollOver(ByVal tab As Object)
        End Sub

        Public Overridable Function GetTabLink(ByVal tab As Object) As Object
            Return Nothing
        End Function

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        End Sub

        Public Sub GetPadding(ByRef l As Integer, ByRef t As Integer, ByRef r As Integer, ByRef b As Integer)
            l = m_wrp.PaddingLeft : t = m_wrp.PaddingTop : r = m_wrp.PaddingRight : b = m_wrp.PaddingBottom
        End Sub

        Public Function GetPaddingCSSString() As String
            Return "padding:" & m_wrp.PaddingTop & "px " & m_wrp.PaddingRight & "px " & m_wrp.PaddingBottom & "px " & m_wrp.PaddingLeft & "px;"
        End Function

        ''' <summary>The host's way in for dynamic linking: a JSON property bag for this object.</summary>
        Public Sub ApplyPropertyBag(ByVal json As String)
            ApplyPropertyBagToObject(LitJson.JsonMapper.ToObject(json))
        End Sub

        Protected Overridable Sub ApplyPropertyBagToObject(ByRef jsonDataContent As LitJson.JsonData)
        End Sub
    End Class
End Namespace
