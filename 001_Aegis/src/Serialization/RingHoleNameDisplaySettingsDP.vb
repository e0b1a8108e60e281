' Converts ring hole name display settings to and from a package for serialization; the nested
' text style goes through TextStyleDP in both directions, so the two converters must stay in step.
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Serialization

Namespace Serialization
Public Class RingHoleNameDisplaySettingsDP
  Public Property Show As Boolean
  Public Property TextStyle As TextStyleDP

  Public Shared Function GetDataPackage(ByVal item As RingHoleNameDisplaySettings) As RingHoleNameDisplaySettingsDP
    Dim tmp = New RingHoleNameDisplaySettingsDP()
    With tmp
      .Show = item.Show
      .TextStyle = TextStyleDP.GetDataPackage(item.TextStyle)
    End With
    Return tmp
  End Function

  Public Shared Function LoadFromDataPackage(ByVal dp As RingHoleNameDisplaySettingsDP) As RingHoleNameDisplaySettings
    If (dp Is Nothing) Then
      Return Nothing
    End If

    Dim tmp = New RingHoleNameDisplaySettings()
    With tmp
      .Show = dp.Show
      ' The text style is loaded into the instance the new settings object already holds, rather
      ' than replaced with a new one.
      .TextStyle.Load(CType(TextStyleDP.LoadFromDataPackage(dp.TextStyle), IBindableObject))
    End With
    Return tmp
  End Function

  ''' <summary>
  ''' Returns one name: the full type name of this package class.
  ''' </summary>
  Public Shared Function GetAcceptableTypeNames() As String()
    Dim name1 = GetType(RingHoleNameDisplaySettingsDP)
    Return {name1.FullName}
  End Function
End Class
End Namespace
