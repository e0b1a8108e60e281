Namespace Common.Components
    ''' <summary>
    ''' A group box painted through a buffer, so that it does not flicker while its form redraws.
    ''' </summary>
    Public Class FlickerFreeGroupbox
        Inherits GroupBox

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

    End Class
End Namespace
