' Copies timing-grid settings to a package of plain values and back. The two enumerated settings
' travel as Integer and are cast back to their enum types on load; the other members are copied
' unchanged.
Imports CalteNor

Namespace Serialization
	Public Class TimingGridSettingsDP
		''' <summary>
		''' Stores TimingGridSettings.GridLevelDetail as its underlying integer. Units likewise
		''' stores AwesomeGridEnumerations.GridUnits as an integer.
		''' </summary>
		Public Property LevelOfDetail As Integer
		Public Property ShowChargeLengthColumn As Boolean
		Public Property ShowDisabledHoles As Boolean
		Public Property ShowHoleLengthColumn As Boolean
		Public Property ShowSlotHoleColumn As Boolean
		Public Property ShowTrailingZeros As Boolean
		Public Property Units As Integer
		Public Property NumDecimalDigits As Integer

		''' <summary>
		''' item must not be Nothing, because its members are read without a check.
		''' </summary>
		Public Shared Function GetDataPackage(item As TimingGridSettings) As TimingGridSettingsDP
			Return New TimingGridSettingsDP With {
				.LevelOfDetail = item.LevelOfDetail,
				.NumDecimalDigits = item.NumDecimalDigits,
				.ShowChargeLengthColumn = item.ShowChargeLengthColumn,
				.ShowDisabledHoles = item.ShowDisabledHoles,
				.ShowHoleLengthColumn = item.ShowHoleLengthColumn,
				.ShowSlotHoleColumn = item.ShowSlotHoleColumn,
				.ShowTrailingZeros = item.ShowTrailingZeros,
				.Units = item.Units
			}
		End Function

		''' <summary>
		''' A Nothing package gives Nothing instead of a settings object with default values.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As TimingGridSettingsDP) As TimingGridSettings
			If dp Is Nothing Then
				Return Nothing
			End If

			Return New TimingGridSettings With {
				.LevelOfDetail = CType(dp.LevelOfDetail, TimingGridSettings.GridLevelDetail),
				.NumDecimalDigits = dp.NumDecimalDigits,
				.ShowChargeLengthColumn = dp.ShowChargeLengthColumn,
				.ShowDisabledHoles = dp.ShowDisabledHoles,
				.ShowHoleLengthColumn = dp.ShowHoleLengthColumn,
				.ShowSlotHoleColumn = dp.ShowSlotHoleColumn,
				.ShowTrailingZeros = dp.ShowTrailingZeros,
				.Units = CType(dp.Units, AwesomeGridEnumerations.GridUnits)
			}
		End Function

		Public Shared Function GetAcceptableTypeNames() As String()
			Return New String() {""}
		End Function
	End Class
End Namespace
