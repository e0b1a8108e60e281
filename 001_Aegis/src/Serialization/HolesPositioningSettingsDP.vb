Imports UUBase.Common.Core.Interfaces

Namespace Serialization
Public Class HolesPositioningSettingsDP
  ''' <summary>
  ''' Determine how the holes will be located on the screen.
  ''' </summary>
  Public Property HolePositionMode As Integer

  ''' <summary>
  ''' Sets the relationship between the size of the diameter of the hole
  ''' and the screen .
  ''' </summary>
  Public Property HoleScale As Double

  ''' <summary>
  ''' Sets the relationship between the size of the Slot Hole diameter 
  ''' and the screen.
  ''' </summary>
  Public Property SlotHoleScale As Double
  Public Property IsUniform As Boolean

  ''' <summary>
  ''' SpacingRatio is kept as an Integer, unlike the two Double scales, so a fractional value cannot
  ''' be stored here.
  ''' </summary>
  Public Property SpacingRatio As Integer

  ''' <summary>
  ''' item must not be Nothing. Every value is copied across unchanged.
  ''' </summary>
  Public Shared Function GetDataPackage(ByVal item As Aegis.HolesPositioningSettings) As HolesPositioningSettingsDP
    Dim tmp = New HolesPositioningSettingsDP()
    With tmp
      .HolePositionMode = item.HolePositionMode
      .HoleScale = item.HoleScale
      .SlotHoleScale = item.SlotHoleScale
      .IsUniform = item.IsUniform
      .SpacingRatio = item.SpacingRatio
    End With
    Return tmp
  End Function

  Public Shared Function LoadFromDataPackage(ByVal dp As HolesPositioningSettingsDP) As Aegis.HolesPositioningSettings
    If (dp Is Nothing) Then
      Return Nothing
    End If

    Dim tmp = New HolesPositioningSettings()
    With tmp
      .HolePositionMode = dp.HolePositionMode
      ' Both scales are restored as stored, and zero or negative values are not rejected here.
      .HoleScale = dp.HoleScale
      .SlotHoleScale = dp.SlotHoleScale
      .IsUniform = dp.IsUniform
      .SpacingRatio = dp.SpacingRatio
    End With
    Return tmp
  End Function

  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(HolesPositioningSettingsDP)
    Return {name1.FullName}
  End Function
End Class
End Namespace
