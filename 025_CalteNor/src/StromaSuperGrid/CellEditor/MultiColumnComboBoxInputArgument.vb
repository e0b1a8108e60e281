' Bundles the settings that CellEditor_MultiColumnComboBox copies into its fields when it is
' constructed: the row list, the drop-down columns and headers, property names read by late
' binding, and rounding and unit options. A Nothing column or header list leaves the editor's own
' setting in place; otherwise the column fields are joined with commas and the headers with line
' breaks.
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Extensions
Imports UUBase.Common.BindingList

Namespace StromaSuperGrid.CellEditor
    Public Class MultiColumnComboBoxInputArgument
        Public Property Data As BindingList(Of Object)
        Public Property ColumnFields As List(Of String)
        Public Property ColumnHeaders As List(Of String)
        Public Property ValueProperty As String
        Public Property DisplayProperty As String
        ''' <summary>
        ''' When Nothing, every row is kept, since both compared values are Nothing and Equals
        ''' returns True.
        ''' </summary>
        Public Property FilterProperty As String
        Public Property DisablingProperty As String
        Public Property RoundingProvider As Rounding
        Public Property DisplayBaseUnits As Boolean
        Public Property DisplayUnitsInHeader As Boolean
        Public Property UnitConverter As UnitConverter
        ''' <summary>
        ''' Names a Boolean member of the row's item; when it is True the cell turns read-only, and
        ''' Nothing or empty skips locking.
        ''' </summary>
        Public Property LockComboBoxField As String

        Sub New(data As BindingList(Of Object), columns As List(Of String), columnHeaders As List(Of String),
                returnProperty As String, displayProperty As String, filterProperty As String,
                disablingProperty As String, roundingProvider As Rounding, displayBaseUnits As Boolean,
                displayUnitsInHeader As Boolean, unitConverter As UnitConverter, lockComboBoxField As String)
            Me.Data = data
            Me.ColumnFields = columns
            Me.ColumnHeaders = columnHeaders
            Me.ValueProperty = returnProperty
            Me.DisplayProperty = displayProperty
            Me.FilterProperty = filterProperty
            Me.DisablingProperty = disablingProperty
            Me.RoundingProvider = roundingProvider
            Me.DisplayBaseUnits = displayBaseUnits
            Me.DisplayUnitsInHeader = displayUnitsInHeader
            Me.UnitConverter = unitConverter
            Me.LockComboBoxField = lockComboBoxField
        End Sub
    End Class
End Namespace
