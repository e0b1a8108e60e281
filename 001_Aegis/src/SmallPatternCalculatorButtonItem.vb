' Toolbar button for opening the pattern calculator, with designer defaults for its text and a
' tooltip that switches between a rich SuperTooltip and plain tooltip text.
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Public Class SmallPatternCalculatorButtonItem
    Inherits ButtonItem

#Region "Property Overrides"
    Private WithEvents SuperTooltip As SuperTooltip

    ''' <summary>
    ''' DefaultValue only guides designer serialization and reset; it does not assign the text.
    ''' </summary>
    <DefaultValue("Open VOD Pattern Calculator")>
    Public Overrides Property Text As String
        Set(value As String)
            ' Base Text is only written when the value differs, so repeated equal assignments do
            ' no base work.
            If String.Equals(MyBase.Text, value) = False Then
                MyBase.Text = value
            End If
        End Set
        Get
            Return MyBase.Text
        End Get
    End Property

    ''' <summary>
    ''' Hidden keeps the designer from writing the image into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Image As Image
        Set(value As Image)
            MyBase.Image = value
        End Set
        Get
            Return MyBase.Image
        End Get
    End Property

    ''' <summary>
    ''' Hidden keeps the designer from writing the plain tooltip text into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Set(value As String)
            MyBase.Tooltip = value
        End Set
        Get
            Return MyBase.Tooltip
        End Get
    End Property

    Private _use_superttoolip As Boolean
    <DefaultValue(True)>
    Public Property UseSuperTooltip As Boolean
        Get
            Return _use_superttoolip
        End Get
        Set(value As Boolean)
            ' Tooltip setup only runs when the flag actually changes.
            If _use_superttoolip = value Then Exit Property
            _use_superttoolip = value

            If _use_superttoolip Then
                SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Open_VOD_Pattern_Calculator, "", My.Resources.UI_Strings.str_Determine_explosive_values_for, My.Resources.calculator_32x32, Nothing, eTooltipColor.Yellow))
            Else
                ' The rich tooltip is removed and plain text set in its place, so hovering still
                ' shows the description.
                SuperTooltip.SetSuperTooltip(Me, Nothing)
                Me.Tooltip = My.Resources.UI_Strings.str_Determine_explosive_values_for
            End If

        End Set
    End Property

#End Region


End Class
