Imports UUBase.Common.Core.Interfaces

Namespace Serialization
''' <summary>
''' Package for hole display settings. The colouring options are nested packages, and each is
''' converted by its own class.
''' </summary>
Public Class RingsetHolesDisplaySettingsDP
  ''' <summary>
  ''' Holds the options for coloring Holes by their explosive.
  ''' </summary>
  Public Property ColorHolesByExplosiveSettings As RingsetHolesColoredByExplosiveDrawingSettingsDP
  ''' <summary>
  ''' Holds the options for coloring Holes with multiple blasts.
  ''' </summary>
  Public Property MultiBlastHoleDrawingSettings As RingsetHolesColoredByMultiBlastDrawingSettingsDP

  ''' <summary>
  ''' Determines how the holes will be drawn.
  ''' </summary>
  ''' <returns>The Drawing Mode.</returns>
  Public Property SelectedHoleDrawingMode As Integer

  ''' <summary>
  ''' Determines whether to show disabled holes in the screen.
  ''' </summary>
  ''' <returns>True to show disabled holes.</returns>
  Public Property ShowDisabledHoles As Boolean

  ''' <summary>
  ''' item must not be Nothing, because its members are read without a check.
  ''' </summary>
  Public Shared Function GetDataPackage(ByVal item As Aegis.RingsetHolesDisplaySettings) As RingsetHolesDisplaySettingsDP
    Dim tmp = New RingsetHolesDisplaySettingsDP()
    With tmp
      .ColorHolesByExplosiveSettings = RingsetHolesColoredByExplosiveDrawingSettingsDP.GetDataPackage(item.ColorHolesByExplosiveSettings)
      .MultiBlastHoleDrawingSettings = RingsetHolesColoredByMultiBlastDrawingSettingsDP.GetDataPackage(item.MultiBlastHoleDrawingSettings)
      .SelectedHoleDrawingMode = item.SelectedHoleDrawingMode
      .ShowDisabledHoles = item.ShowDisabledHoles
    End With
    Return tmp
  End Function

  ''' <summary>
  ''' A Nothing package yields Nothing. The nested settings are rebuilt through their own
  ''' LoadFromDataPackage.
  ''' </summary>
  Public Shared Function LoadFromDataPackage(ByVal dp As RingsetHolesDisplaySettingsDP) As Aegis.RingsetHolesDisplaySettings
    If (dp Is Nothing) Then
      Return Nothing
    End If

    Dim tmp = New RingsetHolesDisplaySettings()
    With tmp
      .ColorHolesByExplosiveSettings = RingsetHolesColoredByExplosiveDrawingSettingsDP.LoadFromDataPackage(dp.ColorHolesByExplosiveSettings)
      .MultiBlastHoleDrawingSettings = RingsetHolesColoredByMultiBlastDrawingSettingsDP.LoadFromDataPackage(dp.MultiBlastHoleDrawingSettings)
      ' The drawing mode is kept as a plain Integer and copied back with no range check.
      .SelectedHoleDrawingMode = dp.SelectedHoleDrawingMode
      .ShowDisabledHoles = dp.ShowDisabledHoles
    End With
    Return tmp
  End Function

  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(RingsetHolesDisplaySettingsDP)
    Return {name1.FullName}
  End Function
End Class
End Namespace
