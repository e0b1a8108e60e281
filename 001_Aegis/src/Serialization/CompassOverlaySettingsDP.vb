' Converts compass overlay settings to and from a plain data package, keeping the location enum as
' its Integer value, and reports the type names accepted for it.
Imports Aegis.Serialization

Namespace Serialization
	Public Class CompassOverlaySettingsDP
		Public Property Show As Boolean
		Public Property Location As Integer
		Public Property Color As Color
		Public Property Scale As Single

		Public Shared Function GetDataPackage(item As CompassOverlaySettings) As CompassOverlaySettingsDP
			Return New CompassOverlaySettingsDP With {
				.Show = item.Show,
				.Location = CInt(item.Location),
				.Color = item.Color,
				.Scale = item.Scale
			}
		End Function

		''' <summary>
		''' A Nothing package gives Nothing, and the location Integer is cast back without a range
		''' check.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As CompassOverlaySettingsDP) As CompassOverlaySettings
			If dp Is Nothing Then
				Return Nothing
			End If
			Return New CompassOverlaySettings With {
				.Show = dp.Show,
				.Location = CType(dp.Location, CompassOverlaySettings.CompassLocation),
				.Color = dp.Color,
				.Scale = dp.Scale
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			' Lists both the short settings name and this class's namespace-qualified name.
			Return { "CompassOverlaySettings", GetType(CompassOverlaySettingsDP).FullName }
		End Function
	End Class
End Namespace
