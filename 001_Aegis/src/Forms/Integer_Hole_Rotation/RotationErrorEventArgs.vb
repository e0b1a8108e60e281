Namespace Forms.Integer_Hole_Rotation

    ''' <summary>Why applying the rotations to the selected rings failed (HoleRotationRoundingFormController.RingRotationError).</summary>
    Public Class RotationErrorEventArgs
        Inherits EventArgs

        Public Sub New(message As String)
            Me.Message = message
        End Sub

        Public ReadOnly Property Message As String

    End Class

End Namespace
