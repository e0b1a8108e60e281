' Provides a help button item whose hover text comes from the private m_HelpText field rather than
' from a resource string. UseSuperTooltip decides whether that text is shown in a yellow
' SuperTooltip with the help header and 32-pixel icon, or assigned to the plain Tooltip. Text,
' Image and Tooltip are thin pass-throughs, with Image and Tooltip hidden from designer
' serialization.
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources
Imports ImageResources.Icons

Public Class SmallHelpButtonItem
    Inherits ButtonItem

    Private WithEvents SuperTooltip As DevComponents.DotNetBar.SuperTooltip
    ''' <summary>
    ''' Read only when UseSuperTooltip changes, and the tooltip takes the value current at that
    ''' moment. Changing the field later does not update a tooltip that is already registered.
    ''' </summary>
    Private m_HelpText As String

    ''' <summary>
    ''' Designer default for serialization and reset; equal assignments are skipped in the setter.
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
            ' Acts only on a change, so the setting must go False and then True again to rebuild
            ' the SuperTooltip with newer help text.
            If Me.m_UseSuperTooltip <> value Then

                Me.m_UseSuperTooltip = value

                If Me.m_UseSuperTooltip = True Then
                    Me.SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(UI_Strings.str_Help, "",
                                                                                            m_HelpText, help_32x32, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))

                Else
                    ' Clearing the SuperTooltip first leaves only the plain tooltip, which
                    ' receives the same help text.
                    Me.SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = m_HelpText

                End If

            End If
        End Set
    End Property

End Class
