' Defines a fixed-look delete-row button that pins several ButtonX properties as seen from
' outside: Text always reads empty, Size always reads 21 by 21 and ColorTable always reads
' BlueOrb, while each setter still forwards to the base control. Every re-declared property is
' hidden from designer serialization, so forms hosting the button do not write these values into
' their generated code. Apart from Text, which overrides, the properties are declared Shadows or
' Overloads, so only code holding a SmallDeleteRowButton reference sees these versions; base-typed
' references use the ButtonX members.
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class SmallDeleteRowButton
    Inherits DevComponents.DotNetBar.ButtonX


#Region "Properties Hidden and Overriden"

    ''' <summary>
    ''' Pass-through wrapper whose only effect is to keep the shape out of generated designer code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Shape() As ShapeDescriptor
        Get
            Return MyBase.Shape
        End Get
        Set(ByVal value As ShapeDescriptor)
            MyBase.Shape = value
        End Set
    End Property

    ''' <summary>
    ''' Style is forwarded unchanged; hiding it means a style picked in the designer is not
    ''' persisted by the hosting form.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Style() As eDotNetBarStyle
        Get
            Return MyBase.Style
        End Get
        Set(ByVal value As eDotNetBarStyle)
            MyBase.Style = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ImagePosition() As eImagePosition
        Get
            Return MyBase.ImagePosition
        End Get
        Set(ByVal value As eImagePosition)
            MyBase.ImagePosition = value
        End Set
    End Property

    ''' <summary>
    ''' The getter ignores what was stored. After a different color table is set, the base control
    ''' holds it, but this property still reads BlueOrb.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property ColorTable() As eButtonColor
        Get
            Return eButtonColor.BlueOrb
        End Get
        Set(ByVal value As eButtonColor)
            MyBase.ColorTable = value
        End Set
    End Property

    ''' <summary>
    ''' The role is forwarded unchanged; only serialization differs from the base member.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AccessibleRole() As System.Windows.Forms.AccessibleRole
        Get
            Return MyBase.AccessibleRole
        End Get
        Set(ByVal value As System.Windows.Forms.AccessibleRole)
            MyBase.AccessibleRole = value
        End Set
    End Property

    ''' <summary>
    ''' As an override, this applies even through a ButtonX or Control reference: assigning "Delete"
    ''' stores it in the base text, yet reading Text returns an empty string.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Text() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)
            If String.Equals(MyBase.Text, value) = False Then
                MyBase.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting 30x30 resizes the base control, with Object.Equals comparing the boxed sizes and
    ''' skipping an equal one. Reading through this type still returns 21x21, while a Control
    ''' reference sees 30x30.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Size() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(21, 21)
        End Get
        Set(ByVal value As System.Drawing.Size)
            If Object.Equals(MyBase.Size, value) = False Then
                MyBase.Size = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like Tooltip below, the image passes straight through and is kept out of generated designer
    ''' code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image() As System.Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip() As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)

            MyBase.Tooltip = value

        End Set
    End Property

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'SmallDeleteRowButton
        '
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
