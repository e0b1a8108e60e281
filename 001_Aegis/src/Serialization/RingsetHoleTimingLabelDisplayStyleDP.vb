' Converts hole timing label display styles to and from a data package. Both text styles pass
' through TextStyleDP in each direction, so this class only flattens the two label positions to
' Integers and copies the three visibility flags. Loading rebuilds the style from the same fields
' in the same shape.
Imports Aegis.Serialization
Imports UUBase.Serialization

Namespace Serialization
	Public Class RingsetHoleTimingLabelDisplayStyleDP
		Public Property HoleDelaysTextStyle As TextStyleDP
		Public Property HoleIDTextStyle As TextStyleDP
		Public Property HoleLabelPosition As Integer
		Public Property DelayLabelPosition As Integer
		Public Property ShowHoleIDLabel As Boolean
		Public Property ShowTimingLabel As Boolean
		Public Property ShowAllHoleTimings As Boolean

		Public Shared Function GetDataPackage(item As RingsetHoleTimingLabelDisplayStyle) As RingsetHoleTimingLabelDisplayStyleDP
			Return New RingsetHoleTimingLabelDisplayStyleDP With {
				.HoleDelaysTextStyle = TextStyleDP.GetDataPackage(item.HoleDelaysTextStyle),
				.HoleIDTextStyle = TextStyleDP.GetDataPackage(item.HoleIDTextStyle),
				.HoleLabelPosition = CInt(item.HoleLabelPosition),
				.DelayLabelPosition = CInt(item.DelayLabelPosition),
				.ShowHoleIDLabel = item.ShowHoleIDLabel,
				.ShowTimingLabel = item.ShowTimingLabel,
				.ShowAllHoleTimings = item.ShowAllHoleTimings
			}
		End Function

		Public Shared Function LoadFromDataPackage(dp As RingsetHoleTimingLabelDisplayStyleDP) As RingsetHoleTimingLabelDisplayStyle
			If dp Is Nothing Then
				Return Nothing
			End If
			Return New RingsetHoleTimingLabelDisplayStyle With {
				.HoleDelaysTextStyle = TextStyleDP.LoadFromDataPackage(dp.HoleDelaysTextStyle),
				.HoleIDTextStyle = TextStyleDP.LoadFromDataPackage(dp.HoleIDTextStyle),
				.HoleLabelPosition = CType(dp.HoleLabelPosition, RingsetHoleTimingLabelDisplayStyle.LabelPosition),
				.DelayLabelPosition = CType(dp.DelayLabelPosition, RingsetHoleTimingLabelDisplayStyle.LabelPosition),
				.ShowHoleIDLabel = dp.ShowHoleIDLabel,
				.ShowTimingLabel = dp.ShowTimingLabel,
				.ShowAllHoleTimings = dp.ShowAllHoleTimings
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return { "RingsetHoleTimingLabelDisplayStyle" }
		End Function
	End Class
End Namespace
