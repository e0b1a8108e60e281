' A DotNetBar ButtonX subclass that re-declares its appearance properties (Shape, Style,
' ImagePosition, ColorTable, AccessibleRole, Image), Text and Tooltip. Each one is marked so the
' Windows Forms designer does not write its value into a form's generated code. Every getter and
' setter passes straight through to the base button, except Text, whose getter always reports an
' empty string. The button therefore behaves like a ButtonX at run time. A form that hosts it
' cannot use the designer to store values for these members, so any such values must be set from
' code.
Imports DevComponents.DotNetBar

Public Class OpenLoadedExplosiveCalculatorButton
    Inherits ButtonX

    ''' <summary>
    ''' DesignerSerializationVisibility.Hidden stops the designer from writing this value into
    ''' InitializeComponent. Shadows re-declares the base property only so the attribute can be
    ''' attached. Calls made through a ButtonX-typed reference reach MyBase.Shape directly, but the
    ''' result is the same because this accessor only forwards.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Shape() As ShapeDescriptor
        Get
            Return MyBase.Shape
        End Get
        Set(value As ShapeDescriptor)
            MyBase.Shape = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the Style property.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Style() As eDotNetBarStyle
        Get
            Return MyBase.Style
        End Get
        Set(value As eDotNetBarStyle)
            MyBase.Style = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the ImagePosition property.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ImagePosition() As eImagePosition
        Get
            Return MyBase.ImagePosition
        End Get
        Set(value As eImagePosition)
            MyBase.ImagePosition = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the ColorTable property.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ColorTable() As eButtonColor
        Get
            Return MyBase.ColorTable
        End Get
        Set(value As eButtonColor)
            MyBase.ColorTable = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the AccessibleRole property.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property AccessibleRole() As System.Windows.Forms.AccessibleRole
        Get
            ' Shadows also hides the base Control.AccessibleRole from this type's own callers, but
            ' reads and writes still land on MyBase.
            Return MyBase.AccessibleRole
        End Get
        Set(value As System.Windows.Forms.AccessibleRole)
            MyBase.AccessibleRole = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the Text property.</summary>
    ' <remarks>The Text property is not used by this control.</remarks>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Text() As String
        Get
            ' Reading Text through this class always yields String.Empty, even after a value has
            ' been assigned. Code that checks Text here cannot see what the setter stored.
            Return String.Empty
        End Get
        Set(value As String)
            ' The base Text is assigned only when the value differs, so assigning the same string
            ' again does nothing.
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the Image property.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Image() As System.Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(value As System.Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    ' --------------------------------------------------------------
    ' <summary>Gets or sets the tooltip text.</summary>
    ' --------------------------------------------------------------
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Overrides Property Tooltip() As String
        Get
            ' Tooltip uses Overrides instead of Shadows, so code holding a ButtonX reference also
            ' goes through this accessor; it forwards to MyBase.Tooltip unchanged.
            Return MyBase.Tooltip
        End Get
        Set(value As String)
            MyBase.Tooltip = value
        End Set
    End Property
End Class
