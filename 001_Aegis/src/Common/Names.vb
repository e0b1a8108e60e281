' Suggests a name that is absent from a collection by stripping any trailing separator-and-number
' suffix, then appending _1, _2 and so on.
Imports System.Text.RegularExpressions

Namespace Common
Public NotInheritable Class Names

  Private Sub New()

  End Sub

  Public Shared Function SuggestName(ByVal name As String, ByVal items As IEnumerable(Of String)) As String
#Disable Warning BC42016 ' Conversion from 'Double' to 'Integer' may lose precision.
    Dim prefix_name As String = Nothing
    If items Is Nothing Then : Return name
    Else
      ' Turns names such as "Part_3" or "Part - 12" into the prefix "Part".
      Const pattern = "(.+)[\s]*[_-]+[\s]*[0-9]+$"
      Dim r = New Regex(pattern, RegexOptions.IgnoreCase)
      Dim m = r.Match(name)
      prefix_name = name
      If m.Success = True AndAlso m.Groups.Count >= 2 Then
        prefix_name = m.Groups(1).Value.Trim()
      End If
    End If

    Dim n As String = prefix_name
    ' Names are matched exactly and with case. If the prefix and _1 to _99 are all taken,
    ' prefix_100 is returned without being checked.
    For i = 1 To 100
      If items.Where(Function(item) Not String.IsNullOrEmpty(item) AndAlso item.Equals(n)).Count() <= 0 Then
        Exit For
      End If

      n = $"{prefix_name}_{i}"
    Next i

    Return n
#Enable Warning BC42016 ' Conversion from 'Double' to 'Integer' may lose precision.
  End Function
End Class

End Namespace
