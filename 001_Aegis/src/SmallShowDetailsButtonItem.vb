' Provides a button item for showing details, made of pass-through Text, Image and Tooltip
' properties plus a switch for its hover help. UseSuperTooltip registers a yellow SuperTooltip
' with the details header, the body text and a 32-pixel list image, or removes it and puts the
' body text in the plain Tooltip. Image and Tooltip are hidden from designer serialization, so
' only Text and UseSuperTooltip reach the hosting form's generated code.
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources
Imports ImageResources.Icons
Public Class SmallShowDetailsButtonItem
    Inherits ButtonItem

    Private WithEvents SuperTooltip As DevComponents.DotNetBar.SuperTooltip


    ''' <summary>
    ''' Designer default for serialization and reset only; the getter returns whatever the base
    ''' holds.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Help")>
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
    ''' Pass-through kept out of generated designer code.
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
    <System.ComponentModel.DefaultValue(True)>
    Public Property UseSuperTooltip As Boolean
        Get
            Return Me.m_UseSuperTooltip
        End Get
        Set(value As Boolean)

            ' Changes only when the value differs, so a repeated True does not rebuild the tooltip
            ' info.
            If Me.m_UseSuperTooltip <> value Then

                Me.m_UseSuperTooltip = value
                If Me.m_UseSuperTooltip = True Then
                    Me.SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(UI_Strings.str_Show_Details1, "",
                                                                                                     UI_Strings.str_Show_all_of_the_details_associated, list_data_hide_32x32, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
                Else
                    ' Removing the SuperTooltip first leaves the plain Tooltip as the only hover
                    ' help.
                    Me.SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = UI_Strings.str_Show_all_of_the_details_associated
                End If
            End If
        End Set
    End Property
End Class
