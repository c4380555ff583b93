' Exposes a box's padding settings in a property grid, using the System.ComponentModel attributes.
' The constructor hands the kernel object to the base class through SetObjectBase and keeps the
' manage object in m_box. Each padding property reads and writes straight through to the base
' implementation, so the overrides exist only to add the localized category and the Browsable
' flag.
Imports System.ComponentModel
Imports LMWebCreatorKernelRes11

Public Class BoxPropertyClass
    Inherits ClassBasePropertiesObject

    Private m_box As OBJBox = Nothing

    ''' <summary>
    ''' Me.GetType() gives the runtime type, so a subclass compiled into another assembly would look
    ''' up "EvbeRo.strings" in that assembly instead.
    ''' </summary>
    Public m_ResMan As New System.Resources.ResourceManager("EvbeRo.strings", Me.GetType().Assembly)

    Public Sub New(ByVal objet As LMHypKernelWrp11.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        ' The kernel object goes to the base class, while the manage object is kept here in m_box.
        SetObjectBase(objet)
        m_box = manobjet
    End Sub

    ''' <summary>
    ''' All five padding properties use the CAT_CHILDREN_ALIGNMENT key, so the grid groups them
    ''' under one localized category.
    ''' </summary>
    <GlobalizedCategoryAttribute("CAT_CHILDREN_ALIGNMENT")>
    <Browsable(True)>
    Public Overrides Property Padding As Integer
        Get
            ' Both accessors only forward to MyBase, so any validation or storage of the value
            ' happens in the base class.
            Return MyBase.Padding
        End Get
        Set(value As Integer)
            MyBase.Padding = value
        End Set
    End Property

    <GlobalizedCategoryAttribute("CAT_CHILDREN_ALIGNMENT")>
    <Browsable(True)>
    Public Overrides Property Padding_Left As Integer
        Get
            Return MyBase.Padding_Left
        End Get
        Set(value As Integer)
            MyBase.Padding_Left = value
        End Set
    End Property

    <GlobalizedCategoryAttribute("CAT_CHILDREN_ALIGNMENT")>
    <Browsable(True)>
    Public Overrides Property Padding_Top As Integer
        Get
            Return MyBase.Padding_Top
        End Get
        Set(value As Integer)
            MyBase.Padding_Top = value
        End Set
    End Property

    <GlobalizedCategoryAttribute("CAT_CHILDREN_ALIGNMENT")>
    <Browsable(True)>
    Public Overrides Property Padding_Right As Integer
        Get
            Return MyBase.Padding_Right
        End Get
        Set(value As Integer)
            MyBase.Padding_Right = value
        End Set
    End Property

    <GlobalizedCategoryAttribute("CAT_CHILDREN_ALIGNMENT")>
    <Browsable(True)>
    Public Overrides Property Padding_Bottom As Integer
        Get
            Return MyBase.Padding_Bottom
        End Get
        Set(value As Integer)
            MyBase.Padding_Bottom = value
        End Set
    End Property
End Class
