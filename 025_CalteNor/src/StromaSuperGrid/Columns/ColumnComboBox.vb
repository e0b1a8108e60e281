' Configures a SuperGrid column whose cells are edited through CellEditor_MultiColumnComboBox. The
' column keeps its settings in private fields: the list source, the field and header names,
' rounding and unit settings. Each public setter calls UpdateEditorParams whenever the assigned
' value differs from the stored one. UpdateEditorParams packs all twelve fields into a fresh
' MultiColumnComboBoxInputArgument and stores it as the only element of the base EditorParams
' array. The shared constructor validates the license before any instance can be built.
#Region "................. IMPORTS .................."

Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid

#End Region

Namespace StromaSuperGrid.Columns

    <LicenseProvider(GetType(AltLicenseProvider))>
    Public Class ColumnComboBox
        Inherits GridColumn
        Implements ISupergridColumnDisplayUnits

#Region "Attributes"

        Public Property Datasource As BindingList(Of Object)
            Get
                Return _datasource
            End Get
            Set(value As BindingList(Of Object))
                ' The check compares references, so assigning a different list instance with the
                ' same items still rebuilds the editor arguments. Adding to or removing from the
                ' current list never passes through here.
                If value IsNot _datasource Then
                    _datasource = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _datasource As BindingList(Of Object)

        Public Property DatasourceColumnFields As List(Of String)
            Get
                Return _datasourceColumnFields
            End Get
            Set(value As List(Of String))
                ' This is a reference comparison, as for the data source, so editing the existing
                ' list in place triggers no rebuild.
                If _datasourceColumnFields IsNot value Then
                    _datasourceColumnFields = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _datasourceColumnFields As List(Of String)

        Public Property DataSourceColumnHeaders As List(Of String)
            Get
                Return _dataSourceColumnHeaders
            End Get
            Set(value As List(Of String))
                If _dataSourceColumnHeaders IsNot value Then
                    _dataSourceColumnHeaders = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _dataSourceColumnHeaders As List(Of String)

        Public Property ValueField As String
            Get
                Return _valueField
            End Get
            Set(value As String)
                ' When the stored name is Nothing the update always runs, even if Nothing is
                ' assigned again. Otherwise String.Equals compares ordinally, so "Name" and "name"
                ' count as different and rebuild the arguments.
                If _valueField Is Nothing OrElse Not _valueField.Equals(value) Then
                    _valueField = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _valueField As String

        Public Property DisplayField As String
            Get
                Return _displayField
            End Get
            Set(value As String)
                If _displayField Is Nothing OrElse Not _displayField.Equals(value) Then
                    _displayField = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _displayField As String

        Public Property LockComboBoxField As String
            Get
                Return _lockComboBoxField
            End Get
            Set(value As String)
                ' This follows the same Nothing and ordinal comparison rule as ValueField.
                If _lockComboBoxField Is Nothing OrElse Not _lockComboBoxField.Equals(value) Then
                    _lockComboBoxField = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _lockComboBoxField As String

        Public Property FilterField As String
            Get
                Return _filterField
            End Get
            Set(value As String)
                If _filterField Is Nothing OrElse Not _filterField.Equals(value) Then
                    _filterField = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _filterField As String

        Public Property DisablingField As String
            Get
                Return _disablingField
            End Get
            Set(value As String)
                If _disablingField Is Nothing OrElse Not _disablingField.Equals(value) Then
                    _disablingField = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _disablingField As String

        Public Property RoundingProvider As UUBase.Common.Math.Rounding
            Get
                Return _roundingProvider
            End Get
            Set(value As UUBase.Common.Math.Rounding)
                ' This is a reference comparison, so only assigning a different Rounding object
                ' rebuilds the arguments.
                If value IsNot _roundingProvider Then
                    _roundingProvider = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _roundingProvider As UUBase.Common.Math.Rounding

        Public Property DisplayBaseUnits As Boolean Implements ISupergridColumnDisplayUnits.DisplayBaseUnits
            Get
                Return _displayBaseUnits
            End Get
            Set(value As Boolean)
                If _displayBaseUnits <> value Then
                    _displayBaseUnits = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        ''' <summary>
        ''' It defaults to True, so a new combo-box column passes base units to its editor until
        ''' told otherwise.
        ''' </summary>
        Private _displayBaseUnits As Boolean = True

        Public Property DisplayUnitsInHeader As Boolean Implements ISupergridColumnDisplayUnits.DisplayUnitsInHeader
            Get
                Return _displayUnitsInHeader
            End Get
            Set(value As Boolean)
                If _displayUnitsInHeader <> value Then
                    _displayUnitsInHeader = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _displayUnitsInHeader As Boolean = False

        Public Property UnitConverter As UUBase.Common.Math.Units.UnitConverter Implements ISupergridColumnDisplayUnits.UnitConverter
            Get
                Return _unitConverter
            End Get
            Set(value As UUBase.Common.Math.Units.UnitConverter)
                If value IsNot _unitConverter Then
                    _unitConverter = value
                    UpdateEditorParams()
                End If
            End Set
        End Property
        Private _unitConverter As UUBase.Common.Math.Units.UnitConverter

#End Region

#Region "Constructors"

        ''' <summary>
        ''' This runs once before the type is first used. LicenseManager.Validate throws when no
        ''' valid license can be granted, which makes any use of the type fail.
        ''' </summary>
        Shared Sub New()
            LicenseManager.Validate(GetType(ColumnComboBox))
        End Sub

        Public Sub New(text As String, dataSource As BindingList(Of Object))
            MyBase.New(text)
            ' The field is written directly rather than through the Datasource setter, so the
            ' editor arguments are built once, by the call below, after EditorType is set.
            _datasource = dataSource
            MyBase.EditorType = GetType(CalteNor.StromaSuperGrid.CellEditor.CellEditor_MultiColumnComboBox)
            UpdateEditorParams()
        End Sub

#End Region

#Region "Functions"

        Private Sub UpdateEditorParams()
            ' The arguments are positional. _filterField precedes _disablingField, and
            ' _lockComboBoxField goes last, which differs from the order the properties are
            ' declared in. Each call creates a new array and argument object that replace the
            ' previous ones.
            MyBase.EditorParams = New Object() {
                New CalteNor.StromaSuperGrid.CellEditor.MultiColumnComboBoxInputArgument(_datasource, _datasourceColumnFields, _dataSourceColumnHeaders,
                    _valueField, _displayField, _filterField, _disablingField, _roundingProvider, _displayBaseUnits, _displayUnitsInHeader, _unitConverter, _lockComboBoxField)
            }
        End Sub

#End Region

    End Class

End Namespace
