' A menu button that opens the colour picker's more-colours dialog, pre-set to the current colour.
' It keeps the chosen colour only when the dialog returns OK. The SelectedColor setter raises
' SelectedColorChanged only when the new colour differs from the stored one.
Imports DevComponents.DotNetBar
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class MoreColorsItem
    Inherits ButtonItem

    ''' <summary>
    ''' The "More Colors" entry of the colour menus: a click opens the colour dialog.
    ''' </summary>
    Public Sub New()
        Text = My.Resources.Strings.str_More_Colors
        AddHandler Click, AddressOf MoreColorItemClicked
    End Sub

    ''' <summary>
    ''' A Nothing handler is skipped; otherwise it is subscribed after the parameterless constructor
    ''' has wired the Click handler.
    ''' </summary>
    Public Sub New(ByVal colorChangedEventHandler As EventHandler(Of ColorChangedEventargs))
        Me.New()
        If (Not colorChangedEventHandler Is Nothing) Then
            AddHandler SelectedColorChanged, colorChangedEventHandler
        End If
    End Sub

    Public Sub MoreColorItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' A temporary picker is created only for its dialog and disposed afterwards.
        Using colorPicker As ColorPickerButton = New ColorPickerButton
            colorPicker.SelectedColor = Me.SelectedColor
            If (colorPicker.DisplayMoreColorsDialog = DialogResult.OK) Then Me.SelectedColor = colorPicker.SelectedColor
        End Using
    End Sub

    Public Event SelectedColorChanged As EventHandler(Of ColorChangedEventargs)

    Private oSelectedColor As Color
    Public Property SelectedColor() As Color
        Get
            Return Me.oSelectedColor
        End Get
        Set(value As Color)
            ' Color equality also compares named state, so Color.Red and Color.FromArgb(255, 0, 0)
            ' count as different and raise the event.
            If (Not (Me.oSelectedColor = value)) Then
                Me.oSelectedColor = value
                RaiseEvent SelectedColorChanged(Me, New ColorChangedEventargs(Me.oSelectedColor))
            End If
        End Set
    End Property

    Partial Public Class ColorChangedEventargs
        Inherits EventArgs

        Public Property SelectedColor() As Color

        Public Sub New(ByVal selectedColor As Color)
            Me.SelectedColor = selectedColor
        End Sub
    End Class
End Class
