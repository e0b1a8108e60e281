Imports UUBase.Common.Core.Interfaces

Namespace Serialization
Public Class ChargePolylineDisplaySettingsDP
  ''' <summary>
  ''' Gets or Sets the Coloring Style for the Charge Polyline.
  ''' </summary>
  Public Property ColoringStyle As Integer
  ''' <summary>
  ''' Gets or Sets the Neutral Color.
  ''' </summary>
  Public Property NeutralColor As System.Drawing.Color
  ''' <summary>
  ''' Gets or Sets the Unavailable Color for the Charge Polyline.
  ''' </summary>
  Public Property UnavailableColor As System.Drawing.Color
  ''' <summary>
  ''' Defines the line thickness for the ChargePolyline.
  ''' </summary>
  Public Property ChargeDrawingWidth As Integer

  ''' <summary>
  ''' item must not be Nothing. All four values are copied straight across with no conversion.
  ''' </summary>
  Public Shared Function GetDataPackage(ByVal item As Aegis.ChargePolylineDisplaySettings) As ChargePolylineDisplaySettingsDP
    Dim tmp = New ChargePolylineDisplaySettingsDP()
    With tmp
      .ColoringStyle = item.ColoringStyle
      ' Color is a structure, so the package holds its own copy of each colour.
      .NeutralColor = item.NeutralColor
      .UnavailableColor = item.UnavailableColor
      .ChargeDrawingWidth = item.ChargeDrawingWidth
    End With
    Return tmp
  End Function

  Public Shared Function LoadFromDataPackage(ByVal dp As ChargePolylineDisplaySettingsDP) As Aegis.ChargePolylineDisplaySettings
    If (dp Is Nothing) Then
      Return Nothing
    End If

    Dim tmp = New ChargePolylineDisplaySettings()
    With tmp
      .ColoringStyle = dp.ColoringStyle
      .NeutralColor = dp.NeutralColor
      .UnavailableColor = dp.UnavailableColor
      ' The width is restored as stored, and zero or negative values are not rejected here.
      .ChargeDrawingWidth = dp.ChargeDrawingWidth
    End With
    Return tmp
  End Function

  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(ChargePolylineDisplaySettingsDP)
    Return {name1.FullName}
  End Function
End Class
End Namespace
