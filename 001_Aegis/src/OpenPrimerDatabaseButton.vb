Imports System.ComponentModel

''' <summary>
''' Icon-only button whose appearance properties are hidden from designer serialization, so hosting
''' forms do not persist them.
''' </summary>
Public Class OpenPrimerDatabaseButton

    ''' <summary>
    ''' The attribute takes effect through this type only, because Shadows hides the base member
    ''' rather than overriding it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Shape As DevComponents.DotNetBar.ShapeDescriptor
        Get
            ' Reads and writes go straight to the base member, so shadowing changes only how the
            ' designer treats Shape, not the value itself.
            Return MyBase.Shape
        End Get
        Set(value As DevComponents.DotNetBar.ShapeDescriptor)
            MyBase.Shape = value
        End Set
    End Property

    ''' <summary>
    ''' With Style hidden, the designer writes no assignment for it, so at run time it keeps
    ''' whatever the base holds unless code sets it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Style As DevComponents.DotNetBar.eDotNetBarStyle
        Get
            Return MyBase.Style
        End Get
        Set(value As DevComponents.DotNetBar.eDotNetBarStyle)
            MyBase.Style = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property ImagePosition As DevComponents.DotNetBar.eImagePosition
        Get
            Return MyBase.ImagePosition
        End Get
        Set(value As DevComponents.DotNetBar.eImagePosition)
            MyBase.ImagePosition = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property ColorTable As DevComponents.DotNetBar.eButtonColor
        Get
            Return MyBase.ColorTable
        End Get
        Set(value As DevComponents.DotNetBar.eButtonColor)
            MyBase.ColorTable = value
        End Set
    End Property

    ''' <summary>
    ''' A caller holding a base-typed reference reaches the base AccessibleRole directly, because
    ''' Shadows hides the member rather than replacing it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property AccessibleRole As AccessibleRole
        Get
            Return MyBase.AccessibleRole
        End Get
        Set(value As AccessibleRole)
            MyBase.AccessibleRole = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Text As String
        Get
            ' The getter always returns an empty string whatever was set, so reading Text never
            ' shows the caption; after setting "Open" it still yields "", while the value stays in
            ' MyBase.Text.
            Return String.Empty
        End Get
        Set(value As String)
            ' Skips the base setter when the new value equals the current base text.
            If Not String.Equals(MyBase.Text, value) Then
                ' String.Equals here compares ordinally and treats Nothing as unequal to "", so
                ' assigning Nothing over empty text still reaches the base setter.
                MyBase.Text = value
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Image)
            MyBase.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Tooltip uses Overrides, unlike the shadowed members, so calls made through a base-typed
    ''' reference also land here; both accessors simply forward to the base.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Tooltip() As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property

End Class
