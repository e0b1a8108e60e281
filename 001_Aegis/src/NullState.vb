''' <summary>
''' Shared idle state whose beginState only saves the camera and whose endState does nothing.
''' </summary>
Public Class NullState
    Inherits UIState

    Private Shared instance As NullState

    Public Shared Function getInstance() As UIState
        If instance Is Nothing Then
            instance = New NullState
        End If
        Return instance
    End Function

    Public Overrides Sub beginState()
        saveCamera()
    End Sub

    Public Overrides Sub endState()
    End Sub

End Class
