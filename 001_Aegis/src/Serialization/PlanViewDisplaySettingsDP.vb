' Converts plan-view display settings to and from a package whose three properties each hold the
' package of one nested settings object. Both directions hand every member to the matching child
' package class, so saving and loading walk the same three children.
Imports CalteNor

Namespace Serialization
	Public Class PlanViewDisplaySettingsDP
		Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettingsDP
		Public Property GridSettings As GridDisplaySettingsDP
		Public Property BurdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettingsDP

		''' <summary>
		''' Reads item's members without a check, so item must not be Nothing. The source member
		''' GridDisplaySettings is stored under the shorter name GridSettings.
		''' </summary>
		Public Shared Function GetDataPackage(item As PlanViewDisplaySettings) As PlanViewDisplaySettingsDP
			Return New PlanViewDisplaySettingsDP With {
				.RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.GetDataPackage(item.RingMarkerLineSettings),
				.GridSettings = GridDisplaySettingsDP.GetDataPackage(item.GridDisplaySettings),
				.BurdenCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.GetDataPackage(item.BurdenCircleOverlayDisplaySettings)
			}
		End Function

		''' <summary>
		''' A Nothing package gives Nothing rather than a default object. This lets
		''' RingSetDisplaySettingsDP pass a missing plan-view section straight through.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As PlanViewDisplaySettingsDP) As PlanViewDisplaySettings
			If dp Is Nothing Then
				Return Nothing
			End If

			Return New PlanViewDisplaySettings With {
				.RingMarkerLineSettings = RingMarkerLineDisplaySettingsDP.LoadFromDataPackage(dp.RingMarkerLineSettings),
				.GridDisplaySettings = GridDisplaySettingsDP.LoadFromDataPackage(dp.GridSettings),
				.BurdenCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.LoadFromDataPackage(dp.BurdenCircleOverlayDisplaySettings)
			}
		End Function


		Public Shared Function GetAcceptableTypeNames() As String()
			Return New String() {""}
		End Function
	End Class
End Namespace
