''' <summary>
''' Grid column type with no members of its own; it behaves as GridColumn.
''' </summary>
Public Class GridColumnPrimingRulesLocalizedEnumerationUnitConverter
    Inherits DevComponents.DotNetBar.SuperGrid.GridColumn

End Class
