Imports System.Drawing.Drawing2D

Namespace Common.ObjectStyles

    ''' <summary>A line with an arrow head (or another cap) at its start and its end.</summary>
    Public Class ArrowLineStyle

        Public Property LineStyle As LineStyle2 = New LineStyle2()
        Public Property StartCap As LineCap = LineCap.Flat
        Public Property EndCap As LineCap = LineCap.ArrowAnchor

    End Class

End Namespace
