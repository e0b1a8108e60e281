Imports UUBase.Common.Core.Interfaces
Imports UUBase.Serialization

Namespace Serialization
''' <summary>
''' Package for the ring hole ID and blast label settings. It holds both text styles as nested
''' packages.
''' </summary>
Public Class RingsetHoleAndBlastLabelsDisplaySettingsDP
  ''' <summary>
  ''' Text Style for Hole Blasts Labels
  ''' </summary>
  Public Property HoleBlastsTextStyle As TextStyleDP
  ''' <summary>
  ''' Text Style for Hole ID /Name Labels
  ''' </summary>
  Public Property HoleIDTextStyle As TextStyleDP
  ''' <summary>
  ''' Shows where to show the Hole ID labels.
  ''' </summary>
  Public Property HoleLabelPosition As Integer
  ''' <summary>
  ''' Shows where to show the Blast Labels.
  ''' </summary>
  Public Property BlastsLabelPosition As Integer
  ''' <summary>
  ''' Defines whether shows Hole ID labels
  ''' </summary>
  Public Property ShowHoleIDLabel As Boolean
  ''' <summary>
  ''' Defines whether shows Hole Blast labels
  ''' </summary>
  Public Property ShowDelayLabel As Boolean

  ''' <summary>
  ''' item must not be Nothing, because its members are read without a check. Both text styles
  ''' become their own nested packages.
  ''' </summary>
  Public Shared Function GetDataPackage(ByVal item As Aegis.RingsetHoleAndBlastLabelsDisplaySettings) As RingsetHoleAndBlastLabelsDisplaySettingsDP
    Dim tmp = New RingsetHoleAndBlastLabelsDisplaySettingsDP()
    With tmp
      .HoleBlastsTextStyle = TextStyleDP.GetDataPackage(item.HoleBlastsTextStyle)
      .HoleIDTextStyle = TextStyleDP.GetDataPackage(item.HoleIDTextStyle)
      .HoleLabelPosition = item.HoleLabelPosition
      .BlastsLabelPosition = item.BlastsLabelPosition
      .ShowHoleIDLabel = item.ShowHoleIDLabel
      ' The package property is named ShowDelayLabel but holds the settings' ShowBlastsLabel.
      ' LoadFromDataPackage maps it back, so a rename must change both sides.
      .ShowDelayLabel = item.ShowBlastsLabel
    End With
    Return tmp
  End Function

  Public Shared Function LoadFromDataPackage(ByVal dp As RingsetHoleAndBlastLabelsDisplaySettingsDP) As Aegis.RingsetHoleAndBlastLabelsDisplaySettings
    If (dp Is Nothing) Then
      Return Nothing
    End If

    Dim tmp = New RingsetHoleAndBlastLabelsDisplaySettings()
    With tmp
      .HoleBlastsTextStyle = TextStyleDP.LoadFromDataPackage(dp.HoleBlastsTextStyle)
      .HoleIDTextStyle = TextStyleDP.LoadFromDataPackage(dp.HoleIDTextStyle)
      .HoleLabelPosition = dp.HoleLabelPosition
      .BlastsLabelPosition = dp.BlastsLabelPosition
      .ShowHoleIDLabel = dp.ShowHoleIDLabel
      .ShowBlastsLabel = dp.ShowDelayLabel
    End With
    Return tmp
  End Function

  ''' <summary>
  ''' Returns only this class's full type name, so moving or renaming the class changes the result.
  ''' </summary>
  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(RingsetHoleAndBlastLabelsDisplaySettingsDP)
    Return {name1.FullName}
  End Function

End Class
End Namespace
