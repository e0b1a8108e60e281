' Combo-box cell editor for a grid whose rows hold priming rules: it fills the drop-down with two
' unit choices and shows the selected value as a unit name. InitializeContext runs for each cell,
' reads the row's priming rule and, from its measurement type, builds a list of wrapper items,
' each pairing a unit enum value with a converter. EditorFormattedValue turns the enum value the
' editor holds back into a name through the Length or Percent name lookup.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.Localization
Public Class EditControlPrimingRulesLocalizedEnumerationUnitConverter
    Inherits GridComboBoxExEditControl

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            If TypeOf EditorValue Is UUBase.Common.Math.Units.Percent.Unit Then
                ' Only cm_m is matched exactly, so any other Percent value, including one that is
                ' not in the list, is shown with the mm_mm name.
                If DirectCast(EditorValue, UUBase.Common.Math.Units.Percent.Unit) = UUBase.Common.Math.Units.Percent.Unit.cm_m Then
                    Return UUBase.Common.Math.Units.Percent.getName(UUBase.Common.Math.Units.Percent.Unit.cm_m)
                Else
                    Return UUBase.Common.Math.Units.Percent.getName(UUBase.Common.Math.Units.Percent.Unit.mm_mm)
                End If
            ElseIf TypeOf EditorValue Is UUBase.Common.Math.Units.Length.Unit Then
                ' Same fallback as the Percent branch: any Length value other than centimeter is
                ' shown as millimeter.
                If DirectCast(EditorValue, UUBase.Common.Math.Units.Length.Unit) = UUBase.Common.Math.Units.Length.Unit.centimeter Then
                    Return UUBase.Common.Math.Units.Length.getName(UUBase.Common.Math.Units.Length.Unit.centimeter)
                Else
                    Return UUBase.Common.Math.Units.Length.getName(UUBase.Common.Math.Units.Length.Unit.millimeter)
                End If
            Else
                ' Reached when EditorValue is Nothing or holds any type other than the two unit
                ' enums.
                Return "Unknown Unit"
            End If
        End Get
    End Property

    Public Overrides Sub InitializeContext(cell As GridCell, style As Style.CellVisualStyle)
        MyBase.InitializeContext(cell, style)
        Dim row As GridRow = cell.GridRow
        ' If the row is missing or its item is not a PrimingRule, nothing below runs and
        ' DataSource keeps whatever value it already had.
        If Not row Is Nothing Then
            Dim primingRuleObject As UUBase.Common.Core.PrimingRule = TryCast(row.DataItem, UUBase.Common.Core.PrimingRule)
            If Not primingRuleObject Is Nothing Then
                Dim source As New List(Of Object)
                ' Only Length selects length units; every other measurement type falls through to
                ' the Percent units.
                If primingRuleObject.MeasurementType = UUBase.Common.Core.PrimingRule.MeasurementTypes.Length Then
                    ' Both list items share this one converter instance, so each item's display
                    ' name comes from the same converter.
                    Dim lengthConverter_ = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.centimeter, UUBase.Common.Math.Units.Length.Unit.millimeter)
                    source.Add(New PrimingRulesUnitConverterEnumerationWrapper() With {.DataMember = UUBase.Common.Math.Units.Length.Unit.centimeter, .UnitConverter = lengthConverter_})
                    source.Add(New PrimingRulesUnitConverterEnumerationWrapper() With {.DataMember = UUBase.Common.Math.Units.Length.Unit.millimeter, .UnitConverter = lengthConverter_})
                Else
                    Dim percentConverter_ = New UUBase.Common.Math.Units.PercentConverter(UUBase.Common.Math.Units.Percent.Unit.cm_m, UUBase.Common.Math.Units.Percent.Unit.mm_mm)
                    source.Add(New PrimingRulesUnitConverterEnumerationWrapper() With {.DataMember = UUBase.Common.Math.Units.Percent.Unit.cm_m, .UnitConverter = percentConverter_})
                    source.Add(New PrimingRulesUnitConverterEnumerationWrapper() With {.DataMember = UUBase.Common.Math.Units.Percent.Unit.mm_mm, .UnitConverter = percentConverter_})
                End If
                ' A new list is assigned on each call, so each cell gets options that match its
                ' own row's measurement type.
                DataSource = source
            End If
        End If
    End Sub



End Class
