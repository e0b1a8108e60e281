Imports System.Drawing.Drawing2D
Imports UUBase.Common.ObjectStyles

Namespace Serialization

    ''' <summary>The saved form of a LineStyle2.</summary>
    Public Class LineStyle2DP

        ''' <summary>
        ''' Colour, thickness and dash style are the whole package; LoadFromDataPackage hands them
        ''' to the LineStyle2 constructor in this same order.
        ''' </summary>
        Public Property Color As Color
        Public Property Thickness As Single
        Public Property DashStyle As DashStyle

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(style As LineStyle2) As LineStyle2DP
            If style Is Nothing Then Return Nothing
            ' The three values are copied one to one, so saving and then loading gives a
            ' LineStyle2 with the same colour, thickness and dash style.
            Return New LineStyle2DP With {.Color = style.Color, .Thickness = style.Thickness, .DashStyle = style.DashStyle}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As LineStyle2DP) As LineStyle2
            If dp Is Nothing Then Return Nothing
            Return New LineStyle2(dp.Color, dp.Thickness, dp.DashStyle)
        End Function

    End Class

End Namespace
