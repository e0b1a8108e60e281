''' <summary>
''' A combo box that marks a required entry: while ShowRequriedInput is on and nothing is selected,
''' its back colour is the required-input colour. Derived boxes decide in UpdateBackColor what counts
''' as no entry.
''' </summary>
Public Class ComboBoxWithRequiredInput
    Inherits AegisComboBox

    Private _showRequriedInput As Boolean = True

    ''' <summary>Turned on by the detonator box when it initializes; the box draws no label, so nothing reads it.</summary>
    Public Property ShrinkLabelWidth As Boolean

    Public Property ShowRequriedInput As Boolean
        Get
            Return _showRequriedInput
        End Get
        Set(ByVal value As Boolean)
            If value = _showRequriedInput Then Return
            _showRequriedInput = value
            UpdateBackColor()
        End Set
    End Property

    ''' <summary>The back colour while the box is disabled.</summary>
    Protected Function GetDisabledColor() As Color
        Return If(DisabledBackColor.IsEmpty, SystemColors.Control, DisabledBackColor)
    End Function

    Protected Overridable Sub UpdateBackColor()
        If Not Enabled Then
            BackColor = GetDisabledColor()
        ElseIf ShowRequriedInput AndAlso SelectedIndex < 0 Then
            BackColor = Color.FromArgb(255, 251, 237)
        Else
            BackColor = Color.White
        End If
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        UpdateBackColor()
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        UpdateBackColor()
    End Sub

End Class
