' Bundles the display settings of the plan, long-section and ring views into one package and
' restores them. Each view is delegated to its own package class, in both directions.
Namespace Serialization
	Public Class RingSetDisplaySettingsDP
		Public Property PlanViewDisplaySettings As PlanViewDisplaySettingsDP
		Public Property LongSectionViewDisplaySettings As LongSectionViewDisplaySettingsDP
		Public Property RingViewDisplaySettings As RingViewDisplaySettingsDP


		''' <summary>
		''' Reads item's three members without a check, so item must not be Nothing. The plan-view
		''' call also needs item.PlanViewDisplaySettings to be non-Nothing, since that call reads
		''' its members directly.
		''' </summary>
		Public Shared Function GetDataPackage(item As RingSetDisplaySettings) As RingSetDisplaySettingsDP
			Return New RingSetDisplaySettingsDP With {
				.LongSectionViewDisplaySettings = LongSectionViewDisplaySettingsDP.GetDataPackage(item.LongSectionViewDisplaySettings),
				.PlanViewDisplaySettings = PlanViewDisplaySettingsDP.GetDataPackage(item.PlanViewDisplaySettings),
				.RingViewDisplaySettings = RingViewDisplaySettingsDP.GetDataPackage(item.RingViewDisplaySettings)
			}
		End Function

		''' <summary>
		''' A Nothing package gives Nothing. Otherwise each view package, even a Nothing one, is
		''' handed to its own loader; the plan-view loader turns Nothing into Nothing.
		''' </summary>
		Public Shared Function LoadFromDataPackage(dp As RingSetDisplaySettingsDP) As RingSetDisplaySettings
			If dp Is Nothing Then
				Return Nothing
			End If

			Return New RingSetDisplaySettings With {
				.LongSectionViewDisplaySettings = LongSectionViewDisplaySettingsDP.LoadFromDataPackage(dp.LongSectionViewDisplaySettings),
				.PlanViewDisplaySettings = PlanViewDisplaySettingsDP.LoadFromDataPackage(dp.PlanViewDisplaySettings),
				.RingViewDisplaySettings = RingViewDisplaySettingsDP.LoadFromDataPackage(dp.RingViewDisplaySettings)
			}
		End Function


		Public Shared Function GetAcceptableTypeNames() As String()
			Return New String() {""}
		End Function
	End Class
End Namespace
