Imports DevComponents.DotNetBar.Controls

''' <summary>
''' The editor of an object's descriptive tags, one token each. TextSeparator parts them (when
''' empty, the token editor's own separators do); LowerCaseTokensOnly makes them lower case;
''' IgnoreLeadingSeparatorCharacters drops separator characters and blanks at a tag's start.
''' </summary>
Public Class TagEditor
    Inherits TokenEditor

    Public Property TextSeparator As String = String.Empty
    Public Property LowerCaseTokensOnly As Boolean
    Public Property IgnoreLeadingSeparatorCharacters As Boolean

    Protected Overrides Function SplitTokens(ByVal text As String) As IEnumerable(Of String)
        Dim tags As IEnumerable(Of String)
        If String.IsNullOrEmpty(TextSeparator) Then
            tags = MyBase.SplitTokens(text)
        Else
            tags = If(text, String.Empty).Split({TextSeparator}, StringSplitOptions.RemoveEmptyEntries)
        End If
        If IgnoreLeadingSeparatorCharacters Then
            Dim leading As Char() = (If(TextSeparator, String.Empty) & ",; ").ToCharArray()
            tags = tags.Select(Function(t) t.TrimStart(leading))
        End If
        If LowerCaseTokensOnly Then tags = tags.Select(Function(t) t.ToLowerInvariant())
        Return tags.Where(Function(t) t.Trim().Length > 0).ToList()
    End Function

End Class
