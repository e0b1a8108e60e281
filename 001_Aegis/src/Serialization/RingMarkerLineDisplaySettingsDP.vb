' Mirrors ring-marker line display settings as plain values plus four packaged line styles,
' converting in both directions. The constructor that takes a settings object does the outbound
' copy, and GetDataPackage only wraps it; LoadFromDataPackage rebuilds the settings object member
' by member. Both directions must list the same members, or a value would be saved but never
' restored.
Imports CalteNor

Namespace Serialization
	Partial Public Class RingMarkerLineDisplaySettingsDP
		''' <summary>
		''' Holds the settings' MarkerLineType under a different name; both conversions map these
		''' two members to each other.
		''' </summary>
		Public Property UseFixedRingMarkerLength As RingMarkerLineDisplaySettings.FixedRingMarkerWidthType
		Public Property FixedRingMarkerLineLength As Single
		Public Property DefaultRingStyle As UUBase.Serialization.LineStyle2DP
		Public Property EditedRingStyle As UUBase.Serialization.LineStyle2DP
		Public Property SurveyedRingStyle As UUBase.Serialization.LineStyle2DP
		Public Property AutomaticRingStyle As UUBase.Serialization.LineStyle2DP
		Public Property StyleRingMarker As RingMarkerLineDisplaySettings.StyleRingMarkers
		Public Property ShowRingMarkerLines As Boolean

		''' <summary>
		''' Leaves every property at its default: Nothing for the styles, 0 for the length and False
		''' for the flag.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' item must not be Nothing. Each line style goes through LineStyle2DP.GetDataPackage,
		''' while the enums, the length and the flag are copied directly.
		''' </summary>
		Public Sub New(item As RingMarkerLineDisplaySettings)
			UseFixedRingMarkerLength = item.MarkerLineType
			FixedRingMarkerLineLength = item.FixedRingMarkerLineLength
			DefaultRingStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(item.DefaultRingStyle)
			EditedRingStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(item.EditedRingStyle)
			SurveyedRingStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(item.SurveyedRingStyle)
			AutomaticRingStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(item.AutomaticRingStyle)
			StyleRingMarker = item.StyleRingMarker
			ShowRingMarkerLines = item.ShowRingMarkerLines
		End Sub

		Public Shared Function GetDataPackage(item As RingMarkerLineDisplaySettings) As RingMarkerLineDisplaySettingsDP
			Return New RingMarkerLineDisplaySettingsDP(item)
		End Function

		''' <summary>
		''' A Nothing package gives Nothing, so a plan-view package without ring-marker settings
		''' loads with RingMarkerLineSettings set to Nothing.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As RingMarkerLineDisplaySettingsDP) As RingMarkerLineDisplaySettings
			If dp Is Nothing Then
				Return Nothing
			End If

			Return New RingMarkerLineDisplaySettings With {
				.MarkerLineType = dp.UseFixedRingMarkerLength,
				.FixedRingMarkerLineLength = dp.FixedRingMarkerLineLength,
				.DefaultRingStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.DefaultRingStyle),
				.EditedRingStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.EditedRingStyle),
				.SurveyedRingStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.SurveyedRingStyle),
				.AutomaticRingStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.AutomaticRingStyle),
				.StyleRingMarker = dp.StyleRingMarker,
				.ShowRingMarkerLines = dp.ShowRingMarkerLines
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return New String() {""}
		End Function
	End Class
End Namespace
