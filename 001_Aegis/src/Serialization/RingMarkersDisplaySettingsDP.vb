Imports UUBase.Serialization

Namespace Serialization
''' <summary>
''' Serialized data object representing ring markers display settings.
''' </summary>
''' <remarks>
''' This includes line styles used by the control room display (and potentially other AegisCAD stuff).  Line widths, colors, ...
''' </remarks>
Public Class RingMarkersDisplaySettingsDP
 ''' <summary>
 ''' These eight properties are copied one for one in both functions below. A property added to only
 ''' one of them is silently dropped on save or on load.
 ''' </summary>
 Public Property EditedRingStyle As LineStyle2DP
 Public Property SelectedRingStyle As LineStyle2DP
 Public Property SurveyedRingStyle As LineStyle2DP
 Public Property UneditedRingStyle As LineStyle2DP
 Public Property isSelectedRingDisplayedDifferently As Boolean
 Public Property LookDirectionArrowFlatness As Double
 Public Property LookDirectionArrowScale As Double
 Public Property LookDirectionLineScale As Double


 ' DataPackage Synchronization Functions
 '  Used to convert full objects to serializable data packages (at save time) and back (at load time)
 '  The default implementation has pass-through behavior.  
 '  Any classes that do not want to serialize *all* of their properties should overshadow this with 
 '  their own functions, and create new 
 Public Shared Function GetDataPackage(item As RingMarkersDisplaySettings) As RingMarkersDisplaySettingsDP
  ' item must not be Nothing here, because its style properties are read straight away. Only
  ' LoadFromDataPackage guards against a missing object.
  Return New RingMarkersDisplaySettingsDP With {
   .EditedRingStyle = LineStyle2DP.GetDataPackage(item.EditedRingStyle),
   .SelectedRingStyle = LineStyle2DP.GetDataPackage(item.SelectedRingStyle),
   .SurveyedRingStyle = LineStyle2DP.GetDataPackage(item.SurveyedRingStyle),
   .UneditedRingStyle = LineStyle2DP.GetDataPackage(item.UneditedRingStyle),
   .isSelectedRingDisplayedDifferently = item.isSelectedRingDisplayedDifferently,
   .LookDirectionArrowFlatness = item.LookDirectionArrowFlatness,
   .LookDirectionArrowScale = item.LookDirectionArrowScale,
   .LookDirectionLineScale = item.LookDirectionLineScale
   }
 End Function
 Public Shared Function LoadFromDataPackage(dp As RingMarkersDisplaySettingsDP) As RingMarkersDisplaySettings
  ' A missing package gives Nothing rather than default settings, so callers must handle a Nothing
  ' result.
  If dp Is Nothing Then Return Nothing

  ' The four line styles each go through their own package type. The Boolean and the three Double
  ' scales are copied unchanged, with no range check.
  Return New RingMarkersDisplaySettings With {
   .EditedRingStyle = LineStyle2DP.LoadFromDataPackage(dp.EditedRingStyle),
   .SelectedRingStyle = LineStyle2DP.LoadFromDataPackage(dp.SelectedRingStyle),
   .SurveyedRingStyle = LineStyle2DP.LoadFromDataPackage(dp.SurveyedRingStyle),
   .UneditedRingStyle = LineStyle2DP.LoadFromDataPackage(dp.UneditedRingStyle),
   .isSelectedRingDisplayedDifferently = dp.isSelectedRingDisplayedDifferently,
   .LookDirectionArrowFlatness = dp.LookDirectionArrowFlatness,
   .LookDirectionArrowScale = dp.LookDirectionArrowScale,
   .LookDirectionLineScale = dp.LookDirectionLineScale
   }
 End Function
 ' This is so that the serialization module knows what type names this DP should be associated with
 ' All classes under a given DataPackages namespace will automatically get added since that is their default behavior prior to packaging.
 ' Having this function here is for additional flexibility in supporting explicitly excluded and included types.
 Public Shared Function GetAcceptableTypeNames() As String()
  ' The serialization module matches this name to associate the package with its type. Changing it
  ' would stop the package being associated with data recorded under the old name.
  Return {"IREDES.RingMarkersDisplaySettings"}
 End Function
End Class
End Namespace
