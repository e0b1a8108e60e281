''' <summary>
''' Handle localized enumeration editing of enum default values on SuperGridEx columns
''' </summary>
Public Class EditControlLocalizedEnumerationComboBox
    Inherits DevComponents.DotNetBar.SuperGrid.GridComboBoxExEditControl
    ''' <summary>
    ''' Look for matches on specified enumeration options. If options is not specified, nothing is accepted.
    ''' </summary>
    ''' <param name="enumeration_value"></param>
    ''' <param name="enumeration_type"></param>
    ''' <param name="options"></param>
    ''' <returns></returns>
    Private Function IsOk(enumeration_value As System.Enum, enumeration_type As Type, ByVal options As System.Enum()) As Boolean
        'If options is nothing/empty, this is not accepted
        If options Is Nothing OrElse options.Length = 0 Then Return False

        'otherwise, look for enumeration_value in options
        Dim value As Object = CTypeDynamic(enumeration_value, enumeration_type)
        For Each val As Object In options
            ' Both sides are converted to the same enum type, so matching is by enum value and
            ' does not depend on the boxed type of each option.
            Dim othervalue = CTypeDynamic(val, enumeration_type)

            If (value = othervalue) Then Return True
        Next

        ' A value missing from a non-empty list is rejected.
        Return False
    End Function
End Class
