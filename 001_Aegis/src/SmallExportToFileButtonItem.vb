' Provides a button item for saving the current data to a file. It has no click logic of its own
' and only sets up its caption default and its hover help. UseSuperTooltip chooses between a
' yellow SuperTooltip registered on the SuperTooltip component and a plain Tooltip string, both
' taking their text from UI_Strings. There is no IconSize here, and Image is hidden from
' serialization, so a picture assigned in the designer is not written into generated code.
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources
Imports ImageResources.Icons

Public Class SmallExportToFileButtonItem
    Inherits ButtonItem

    Private WithEvents SuperTooltip As DevComponents.DotNetBar.SuperTooltip

    ''' <summary>
    ''' Designer default only; assignments equal to the current text are skipped before reaching the
    ''' base.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Save Data to File")>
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

            ' Acts only on a change. True registers a header, an empty footer, the export body
            ' text and the 16-pixel export icon. False unregisters this item and copies the same
            ' body text into the plain Tooltip, which stays in place if the setting is switched
            ' back to True.
            If Me.m_UseSuperTooltip <> value Then

                Me.m_UseSuperTooltip = value

                If Me.m_UseSuperTooltip = True Then
                    Me.SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(UI_Strings.str_Save_Data_to_File1, "",
                                                                                    UI_Strings.str_Export_the_current_input_and_output, export_tab_to_csv_16x16, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))

                Else
                    Me.SuperTooltip.SetSuperTooltip(Me, Nothing)
                    Me.Tooltip = UI_Strings.str_Export_the_current_input_and_output

                End If
            End If
        End Set
    End Property


End Class
