' Provides a toolbar button item for increasing decimals, shaped like the decrease-decimals item
' but with its own images and strings. IconSize is the persisted setting: its setter chooses one
' of three bundled pictures and writes it through the Image property, which is hidden from
' serialization, so the picture comes back whenever IconSize is restored. UseSuperTooltip swaps
' the hover help between a yellow SuperTooltip and a plain tooltip, both using the same
' description string.
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources
Imports ImageResources.Icons
Public Class SmallIncreaseDecimalButtonItem
    Inherits ButtonItem

    ''' <summary>
    ''' Holds the rich tooltip registration that UseSuperTooltip adds or removes for this item.
    ''' </summary>
    Private WithEvents SuperTooltip As DevComponents.DotNetBar.SuperTooltip


    ''' <summary>
    ''' Only marks the designer default; the setter skips writing a value equal to the current text.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Increase Decimals")>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If String.Equals(MyBase.Text, value) = False Then
                MyBase.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadowed to hide it from serialization, since IconSize is what the designer stores and what
    ''' sets the picture.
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

    Private m_UseSuperTooltip As Boolean
    ''' <summary>
    ''' Does work only when the value actually changes. True builds a SuperTooltip with the header,
    ''' an empty footer, the body text and the 32-pixel icon; False removes it and falls back to the
    ''' plain Tooltip with that body text.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property UseSuperTooltip As Boolean
        Get
            Return Me.m_UseSuperTooltip
        End Get
        Set(value As Boolean)

            If Me.m_UseSuperTooltip <> value Then

                Me.m_UseSuperTooltip = value

                If Me.m_UseSuperTooltip = True Then
                    Me.SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(UI_Strings.str_Increase_Decimals, "",
                                                                                UI_Strings.str_Increase_the_number_of_decimals_to, decimal_increase_32x32, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))

                Else
                    Me.SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = UI_Strings.str_Increase_the_number_of_decimals_to

                End If
            End If
        End Set
    End Property

    Private m_IconSize As IconSizes
    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.Description("Specifies Icon size from 16,24,32")>
    Public Property IconSize As IconSizes
        Get
            Return Me.m_IconSize
        End Get
        Set(value As IconSizes)
            Me.m_IconSize = value
            ' Picks the image by enum member; for example, Size32 (value 2) assigns the 32x32
            ' picture.
            Select Case Me.m_IconSize
                Case IconSizes.Size16
                    Me.Image = decimal_increase_16x16

                Case IconSizes.Size24
                    Me.Image = decimal_increase_24x24

                Case IconSizes.Size32
                    Me.Image = decimal_increase_32x32

                Case Else
                    ' Thrown for out-of-range casts such as CType(3, IconSizes). Because the field
                    ' is assigned first, the getter then reports 3 while Image is unchanged.
                    Throw New ArgumentOutOfRangeException
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Size16 is 0, so it is what the getter returns before IconSize is ever set, even though no
    ''' image has been assigned yet.
    ''' </summary>
    Enum IconSizes
        Size16 = 0
        Size24 = 1
        Size32 = 2
    End Enum

End Class
