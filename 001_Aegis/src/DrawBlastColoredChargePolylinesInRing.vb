' Colors each charge by the blast it belongs to, reusing all of the base class's drawing.
Imports Aegis.Rendering
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class DrawBlastColoredChargePolylinesInRing
    Inherits DrawChargePolylinesInRing

    Public Property Blasts As BlastCollection

    ''' <summary>
    ''' Collects the colors of blasts whose Index equals the charge's BlastId. For example, BlastId
    ''' 3 with blasts 1 and 3 gives blast 3's color. Several matches throw. No match falls back to
    ''' the unavailable color if the charge is a key of UnavailableChargePolylines, otherwise to the
    ''' neutral color.
    ''' </summary>
    Protected Overrides Function DetermineChargeColor(c As Charge) As Color
        Dim col As Color

        Dim possible_colors As New List(Of Color)
        For Each blastItem In Blasts
            If c.BlastId = blastItem.Index Then
                possible_colors.Add(blastItem.Color)
            End If
        Next

        If possible_colors.Count = 1 Then
            col = possible_colors.First()
        ElseIf possible_colors.Count > 1 Then
            Throw New Exception("Disabled functionality")
        Else
            If ChargePolylinesScreenElement.UnavailableChargePolylines.ContainsKey(c) Then
                col = Settings.UnavailableColor
            Else
                col = Settings.NeutralColor
            End If
        End If

        Return col
    End Function
End Class
