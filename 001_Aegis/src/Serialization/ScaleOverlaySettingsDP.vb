' Copies scale overlay settings to and from a data package field by field, with no enum or
' nested-style conversion.
Imports Aegis.Serialization

Namespace Serialization
	Public Class ScaleOverlaySettingsDP
		Public Property Show As Boolean
		''' <summary>
		''' The font is assigned directly in both directions rather than converted through another
		''' data package.
		''' </summary>
		Public Property Font As Font
		Public Property OffsetFromBottom As Integer
		Public Property OffsetFromRight As Integer

		Public Shared Function GetDataPackage(item As ScaleOverlaySettings) As ScaleOverlaySettingsDP
			Return New ScaleOverlaySettingsDP With {
				.Show = item.Show,
				.Font = item.Font,
				.OffsetFromBottom = item.OffsetFromBottom,
				.OffsetFromRight = item.OffsetFromRight
			}
		End Function

		''' <summary>
		''' Offsets pass through unchanged, so negative or oversized values load as stored.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As ScaleOverlaySettingsDP) As ScaleOverlaySettings
			If dp Is Nothing Then
				Return Nothing
			End If
			Return New ScaleOverlaySettings With {
				.Show = dp.Show,
				.Font = dp.Font,
				.OffsetFromBottom = dp.OffsetFromBottom,
				.OffsetFromRight = dp.OffsetFromRight
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return { "ScaleOverlaySettings" }
		End Function
	End Class
End Namespace
