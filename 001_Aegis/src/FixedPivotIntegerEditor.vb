''' <summary>
''' Grid numeric editor that shows the normal formatted number for positive cell values, and the
''' localized unlimited string for zero, negative or Nothing.
''' </summary>
Public Class FixedPivotIntegerEditor
    Inherits DevComponents.DotNetBar.SuperGrid.GridNumericUpDownEditControl

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            Select Case True
                Case CInt(EditorCell.Value) > 0
                    Return MyBase.EditorFormattedValue
                Case Else
                    Return My.Resources.UI_Strings.str_Unlimited
            End Select
        End Get
    End Property

End Class
