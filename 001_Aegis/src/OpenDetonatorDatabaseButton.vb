' Redeclares the appearance and accessibility properties of a DotNetBar-based button with
' DesignerSerializationVisibility.Hidden, so the Windows Forms designer writes none of them into
' generated form code. Each property just forwards to its base. The exception is Text: reading it
' always returns an empty string, while setting it still stores the value on the base.
Imports System.ComponentModel

Public Class OpenDetonatorDatabaseButton

    ''' <summary>
    ''' Shadows hides the base member only for code typed as this class; a base-class reference
    ''' reaches the base property directly.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Shape As DevComponents.DotNetBar.ShapeDescriptor
        Get
            Return MyBase.Shape
        End Get
        Set(value As DevComponents.DotNetBar.ShapeDescriptor)
            MyBase.Shape = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Style As DevComponents.DotNetBar.eDotNetBarStyle
        Get
            Return MyBase.Style
        End Get
        Set(value As DevComponents.DotNetBar.eDotNetBarStyle)
            MyBase.Style = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ImagePosition As DevComponents.DotNetBar.eImagePosition
        Get
            Return MyBase.ImagePosition
        End Get
        Set(value As DevComponents.DotNetBar.eImagePosition)
            MyBase.ImagePosition = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ColorTable As DevComponents.DotNetBar.eButtonColor
        Get
            Return MyBase.ColorTable
        End Get
        Set(value As DevComponents.DotNetBar.eButtonColor)
            MyBase.ColorTable = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property AccessibleRole As AccessibleRole
        Get
            Return MyBase.AccessibleRole
        End Get
        Set(value As AccessibleRole)
            MyBase.AccessibleRole = value
        End Set
    End Property

    ''' <summary>
    ''' Text overrides rather than shadows, so even through a base-class reference the getter yields
    ''' an empty string. The stored value stays on the base, and the setter skips assignments that
    ''' would not change it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Text As String
        Get
            Return String.Empty
        End Get
        Set(value As String)
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Image)
            MyBase.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Tooltip keeps its real stored value; only its serialization is hidden.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip() As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class
