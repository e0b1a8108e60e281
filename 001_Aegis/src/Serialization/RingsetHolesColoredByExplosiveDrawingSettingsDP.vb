' Converts the settings for drawing holes colored by explosive to and from a data package. The
' unavailable-hole style and the explosive-hole outline go through PolygonStyleDP and LineStyle2DP
' respectively, while the opacity, flag and drawing mode are copied directly, the mode as its
' Integer value.
Imports Aegis.Serialization
Imports UUBase.Serialization

Namespace Serialization
	Public Class RingsetHolesColoredByExplosiveDrawingSettingsDP
		Public Property UnavailableHoleStyle As PolygonStyleDP
		Public Property ShowDisabledHoles As Boolean

		''' <summary>
		''' Opacity is copied unchanged in both directions with no clamping.
		''' </summary>
		Public Property ExplosiveHoleBackgroundOpacity As Double
		Public Property ExplosiveHoleDrawingMode As Integer
		Public Property ExplosiveHoleOutline As LineStyle2DP

		Public Shared Function GetDataPackage(item As RingsetHolesColoredByExplosiveDrawingSettings) As RingsetHolesColoredByExplosiveDrawingSettingsDP
			Return New RingsetHolesColoredByExplosiveDrawingSettingsDP With {
				.UnavailableHoleStyle = PolygonStyleDP.GetDataPackage(item.UnavailableHoleStyle),
				.ShowDisabledHoles = item.ShowDisabledHoles,
				.ExplosiveHoleBackgroundOpacity = item.ExplosiveHoleBackgroundOpacity,
				.ExplosiveHoleDrawingMode = CInt(item.ExplosiveHoleDrawingMode),
				.ExplosiveHoleOutline = LineStyle2DP.GetDataPackage(item.ExplosiveHoleOutline)
			}
		End Function

		''' <summary>
		''' A Nothing package gives Nothing; otherwise each nested style is handed to its own
		''' loader, and the drawing mode is cast back to HoleDrawStyle without a range check.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As RingsetHolesColoredByExplosiveDrawingSettingsDP) As RingsetHolesColoredByExplosiveDrawingSettings
			If dp Is Nothing Then
				Return Nothing
			End If
			Return New RingsetHolesColoredByExplosiveDrawingSettings With {
				.UnavailableHoleStyle = PolygonStyleDP.LoadFromDataPackage(dp.UnavailableHoleStyle),
				.ShowDisabledHoles = dp.ShowDisabledHoles,
				.ExplosiveHoleBackgroundOpacity = dp.ExplosiveHoleBackgroundOpacity,
				.ExplosiveHoleDrawingMode = CType(dp.ExplosiveHoleDrawingMode, RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle),
				.ExplosiveHoleOutline = LineStyle2DP.LoadFromDataPackage(dp.ExplosiveHoleOutline)
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return { "RingsetHolesColoredByExplosiveDrawingSettings" }
		End Function
	End Class
End Namespace
