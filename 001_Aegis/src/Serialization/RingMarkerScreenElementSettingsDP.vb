' Copies the fixed ring marker width and the calculation choice into a package and back, keeping
' the calculation choice as a plain integer.
Imports UUBase.Common.Core.Interfaces

Namespace Serialization
Public Class RingMarkerScreenElementSettingsDP
  Public Property FixedRingMarkerWidth As Double
  Public Property HowToCalculateRingMarker As Integer
  
  ''' <summary>
  ''' The item must not be Nothing, because its properties are read without a check.
  ''' </summary>
  Public Shared Function GetDataPackage(ByVal item As Aegis.RingMarkerScreenElementSettings) As RingMarkerScreenElementSettingsDP
    Dim tmp = New RingMarkerScreenElementSettingsDP()
    With tmp
      .FixedRingMarkerWidth = item.FixedRingMarkerWidth
      .HowToCalculateRingMarker = item.HowToCalculateRingMarker
    End With
    Return tmp
  End Function
  
  ''' <summary>
  ''' A Nothing package gives Nothing rather than default settings, so callers must handle a missing
  ''' value.
  ''' </summary>
  Public Shared Function LoadFromDataPackage(ByVal dp As RingMarkerScreenElementSettingsDP) As Aegis.RingMarkerScreenElementSettings
    If (dp Is Nothing) Then
      Return Nothing
    End If
    
    Dim tmp = New RingMarkerScreenElementSettings()
    With tmp
      .HowToCalculateRingMarker = dp.HowToCalculateRingMarker
      .FixedRingMarkerWidth = dp.FixedRingMarkerWidth
    End With
    Return tmp
  End Function
  
  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(RingMarkerScreenElementSettingsDP)
    Return {name1.FullName}
  End Function
End Class
End Namespace
