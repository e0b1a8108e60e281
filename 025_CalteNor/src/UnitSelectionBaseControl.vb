' Keeps the inner unit label's text, font and fore color in step with the control: each setter
' copies the value to the label and then to the base control.
Imports UUBase

Partial Public Class UnitSelectionBaseControl

    Public Overrides Property Text() As String
        Get
            ' Reads only the base value, so a change made directly on the label does not show
            ' here.
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            Me.unitLabel.Text = value
            MyBase.Text = value
        End Set
    End Property
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            Me.unitLabel.Font = value
            MyBase.Font = value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.unitLabel.ForeColor = value
            MyBase.ForeColor = value
        End Set
    End Property

End Class
