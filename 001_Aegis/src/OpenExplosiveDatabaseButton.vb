' Defines a DotNetBar ButtonX subclass that re-declares its shape, style, image position, color
' table, accessible role, text, image and tooltip properties so the Windows Forms designer does
' not serialize them. Each accessor passes through to the base ButtonX, except that Text always
' reads back empty. The Shadows members are reached only through references typed as this class,
' while code holding a ButtonX or Control reference uses the base members. Text and Tooltip
' override the base virtual members instead, so every caller reaches them.
Imports DevComponents.DotNetBar

Partial Public Class OpenExplosiveDatabaseButton
    Inherits DevComponents.DotNetBar.ButtonX

    '''<summary>The shape of the button.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Shape() As DevComponents.DotNetBar.ShapeDescriptor
        Get
            ' Getter and setter only forward to MyBase, so the Hidden attribute is the only
            ' behaviour this re-declaration adds.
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
            Return MyBase.ColorTable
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
            ' Always empty, whatever was assigned. Because Text overrides the base virtual
            ' property, base-class code reading Text also gets an empty string, not the stored
            ' value.
            Return String.Empty
        End Get
        Set(value As String)
            ' MyBase.Text reads the stored value without virtual dispatch, so the check compares
            ' against what was last assigned, not against the empty getter. Assigning "Open" twice
            ' writes it once, and String.Equals treats two Nothing values as equal.
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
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
            ' Overrides rather than Shadows, so this accessor is the one every caller reaches,
            ' even through a base-typed reference.
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property
End Class
