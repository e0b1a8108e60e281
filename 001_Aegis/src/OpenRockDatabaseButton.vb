' Declares a DotNetBar ButtonX subclass whose visual, accessibility, image and tooltip properties
' are re-declared with designer serialization hidden, so the designer writes none of them into
' generated code. Every accessor delegates to the base ButtonX, apart from a Text getter that
' returns an empty string. Shadows members apply only when the button is used through a reference
' of this type. The overriding Text and Tooltip apply through any reference, base-typed ones
' included.
Imports DevComponents.DotNetBar

Partial Public Class OpenRockDatabaseButton
    Inherits DevComponents.DotNetBar.ButtonX

    '''<summary>The shape of the button.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Shape() As DevComponents.DotNetBar.ShapeDescriptor
        Get
            ' Pure pass-through to MyBase; the only effect of re-declaring it is the Hidden
            ' serialization attribute above.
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
            ' Returns an empty string on every read. As an override of the base virtual property,
            ' this also hides the stored text from base-class code that reads Text.
            Return String.Empty
        End Get
        Set(value As String)
            ' Comparing with MyBase.Text checks the value actually stored rather than the empty
            ' getter result, so re-assigning the current text skips the base setter. String.Equals
            ' also handles Nothing on either side without throwing.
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
            ' Being an override, this tooltip accessor replaces the base member for all callers
            ' rather than only those typed as this class.
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property
End Class
