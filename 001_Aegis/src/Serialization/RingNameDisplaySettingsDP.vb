' Copies ring name display settings into a data package and back, holding the position enum as an
' Integer; the loading direction tolerates a missing package.
Imports Aegis.Serialization

Namespace Serialization
	Public Class RingNameDisplaySettingsDP
		Public Property Show As Boolean
		Public Property RingNamePosition As Integer

		Public Shared Function GetDataPackage(item As RingNameDisplaySettings) As RingNameDisplaySettingsDP
			Return New RingNameDisplaySettingsDP With {
				.Show = item.Show,
				.RingNamePosition = CInt(item.RingNamePosition)
			}
		End Function

		Public Shared Function LoadFromDataPackage(dp As RingNameDisplaySettingsDP) As RingNameDisplaySettings
			If dp Is Nothing Then
				Return Nothing
			End If
			Return New RingNameDisplaySettings With {
				.Show = dp.Show,
				.RingNamePosition = CType(dp.RingNamePosition, RingNameDisplaySettings.RingNamePositionType)
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return { "RingNameDisplaySettings" }
		End Function
	End Class
End Namespace
