Imports System.ComponentModel

''' <summary>
''' A themed text box with its error or warning sign beside it: BaseText is the text shown,
''' IsInputReadOnly keeps the user from changing it, and DisplayState shows the sign (errors with
''' a red border, warnings with an orange one) or none.
''' </summary>
Public Class ThemeEnabledTextBoxWithErrors
    Inherits UserControl
    Implements IDisplayErrorHighlight

    Private ReadOnly _textBox As New ThemeEnabledTextBox() With {.Dock = DockStyle.Fill}
    Private ReadOnly _signBox As New PictureBox() With {.Dock = DockStyle.Right, .Width = 18, .SizeMode = PictureBoxSizeMode.CenterImage, .Visible = False}
    Private _displayState As IDisplayErrorHighlight.State

    Public Sub New()
        Controls.Add(_textBox)
        Controls.Add(_signBox)
        Height = _textBox.Height
    End Sub

    <DefaultValue("")>
    Public Property BaseText As String
        Get
            Return _textBox.Text
        End Get
        Set(ByVal value As String)
            _textBox.Text = value
        End Set
    End Property

    Public Property IsInputReadOnly As Boolean
        Get
            Return _textBox.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _textBox.ReadOnly = value
        End Set
    End Property

    <DefaultValue(0)>
    Public Property DisplayState As IDisplayErrorHighlight.State Implements IDisplayErrorHighlight.DisplayState
        Get
            Return _displayState
        End Get
        Set(ByVal value As IDisplayErrorHighlight.State)
            _displayState = value
            Select Case value
                Case IDisplayErrorHighlight.State.Errors
                    _signBox.Image = Global.CalteNor.My.Resources.Resources.error_14x14
                    _textBox.Border.BorderColor = Color.Red
                Case IDisplayErrorHighlight.State.Warnings
                    _signBox.Image = Global.CalteNor.My.Resources.Resources.warning_small_16x16
                    _textBox.Border.BorderColor = Color.Orange
                Case Else
                    _signBox.Image = Nothing
                    _textBox.Border.BorderColor = Nothing
            End Select
            _signBox.Visible = _signBox.Image IsNot Nothing
        End Set
    End Property

End Class
