' Defines a DotNetBar ButtonX subclass that hides its shape, style, image position, color table,
' accessible role, text, size, image and tooltip properties from designer serialization. Most
' accessors pass straight through to the base ButtonX. Reads through this type return fixed values
' for ColorTable, Text and Size, while their setters still store into the base. Since ColorTable
' and Size are Shadows members, those fixed values are visible only through references typed as
' this class. Text is an override, so its empty value is visible to every caller.
Imports DevComponents.DotNetBar

Partial Public Class SmallAddRowButton
    Inherits DevComponents.DotNetBar.ButtonX

    '''<summary>The shape of the button.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Shape() As DevComponents.DotNetBar.ShapeDescriptor
        Get
            ' Forwards to MyBase; the re-declaration exists only to carry the Hidden serialization
            ' attribute.
            Return MyBase.Shape
        End Get
        Set(value As DevComponents.DotNetBar.ShapeDescriptor)
            MyBase.Shape = value
        End Set
    End Property

    '''<summary>DotNetBar style value</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Style() As DevComponents.DotNetBar.eDotNetBarStyle
        Get
            Return MyBase.Style
        End Get
        Set(value As DevComponents.DotNetBar.eDotNetBarStyle)
            MyBase.Style = value
        End Set
    End Property

    '''<summary>Gets or sets image display positioning.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property ImagePosition() As DevComponents.DotNetBar.eImagePosition
        Get
            Return MyBase.ImagePosition
        End Get
        Set(value As DevComponents.DotNetBar.eImagePosition)
            MyBase.ImagePosition = value
        End Set
    End Property


    '''<summary>DotNetBar button color table</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property ColorTable() As DevComponents.DotNetBar.eButtonColor
        Get
            ' Returns the fixed enumeration value 2 on every read. The setter below still writes
            ' MyBase.ColorTable, so a value assigned through this property is not what it reports
            ' back.
            Return CType(2, DevComponents.DotNetBar.eButtonColor)
        End Get
        Set(value As DevComponents.DotNetBar.eButtonColor)
            MyBase.ColorTable = value
        End Set
    End Property

    '''<summary>Indicates accessible role of the control.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property AccessibleRole() As System.Windows.Forms.AccessibleRole
        Get
            Return MyBase.AccessibleRole
        End Get
        Set(value As System.Windows.Forms.AccessibleRole)
            MyBase.AccessibleRole = value
        End Set
    End Property

    '''<summary>Localized Text</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Text() As String
        Get
            ' Always empty, whatever was assigned. As an override of the base virtual member,
            ' base-class code reading Text sees the empty string as well.
            Return String.Empty
        End Get
        Set(value As String)
            ' MyBase.Text reads the stored value non-virtually, so the comparison is against the
            ' last assigned text, not the empty getter. Assigning an equal string or Nothing twice
            ' skips the base setter.
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    '''<summary>Localized Size</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Size() As Drawing.Size
        Get
            ' Every read through this type reports 21 by 21, independent of what the setter
            ' stored. For example, after assigning 30 by 30, this property still returns 21 by 21.
            ' Code using a Control reference reads the base Size instead.
            Return New Drawing.Size(21, 21)
        End Get
        Set(value As Drawing.Size)
            ' Object.Equals compares the boxed Size structures by width and height, so assigning a
            ' size equal to the current base size skips the base setter.
            If Not Object.Equals(MyBase.Size, value) Then
                MyBase.Size = value
            End If
        End Set
    End Property

    '''<summary>Localized Image</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Image() As System.Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(value As System.Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    '''<summary>Localized Tooltip</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Tooltip() As String
        Get
            ' Overrides the base tooltip, so every caller reaches this forwarding accessor, even
            ' through a base-typed reference.
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property
End Class
