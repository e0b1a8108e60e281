' Supplies SuperGrid editors, columns and row wrappers that show unit choices and formatted
' numbers for priming rules and primers. The unit edit control reads the row's priming rule at
' initialization and fills its drop-down with two unit options, each paired with a shared
' converter that supplies its display name. The multi-column column pushes its base-unit, digit
' and trailing-zero settings into each row wrapper and then packs the wrappers, columns and
' headers into new editor parameters. The abstract decimals column rebuilds its editors and raises
' a change notification whenever a display setting is assigned. Every class validates its license
' in a shared constructor.
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units

<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class EditControlPrimingRulesLocalizedEnumerationUnitConverter
    Inherits GridComboBoxExEditControl



    ''' <summary>
    ''' The stored unit maps to one of two display names per unit family: m gives m's name and any
    ''' other length unit gives green_m's name, and percent works the same way with green_percent. A
    ''' value that is neither a length nor a percent unit, including Nothing, falls back to the
    ''' local_id resource string.
    ''' </summary>
    Public Overrides ReadOnly Property EditorFormattedValue() As String
        Get
            If TypeOf Me.EditorValue Is Length.Unit Then
                If Me.EditorValue = Length.Unit.m Then
                    Return Length.getName(Length.Unit.m)
                Else
                    Return Length.getName(Length.Unit.green_m)
                End If
            ElseIf TypeOf Me.EditorValue Is Percent.Unit Then
                If Me.EditorValue = Percent.Unit.percent Then
                    Return Percent.getName(Percent.Unit.percent)
                Else
                    Return Percent.getName(Percent.Unit.green_percent)
                End If
            End If

            Return My.Resources.local_id
        End Get
    End Property


    ''' <summary>
    ''' The base initialization runs first, then the drop-down list is rebuilt from the priming rule
    ''' bound to this cell's row.
    ''' </summary>
    Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)


        MyBase.InitializeContext(cell, style)

        Dim gr As GridRow = cell.GridRow
        ' A cell outside a row, or a row not bound to a PrimingRule, returns early and keeps
        ' whatever DataSource the control already had.
        If gr Is Nothing Then Return

        Dim primingRule As UUBase.Common.Core.PrimingRule = TryCast(gr.DataItem, UUBase.Common.Core.PrimingRule)
        If primingRule Is Nothing Then Return
        Dim displayOptions As List(Of Object) = New List(Of Object)
        ' Only the length measurement type gives length units; every other measurement type falls
        ' into the percent branch.
        If primingRule.MeasurementType = UUBase.Common.Core.PrimingRule.MeasurementTypes.length Then
            ' Both options share one converter instance, so both display names come from the same
            ' m to green_m pairing.
            Dim lc As New LengthConverter(Length.Unit.m, Length.Unit.green_m)
            displayOptions.Add(New PrimingRulesUnitConverterEnumerationWrapper(Length.Unit.m, lc))
            displayOptions.Add(New PrimingRulesUnitConverterEnumerationWrapper(Length.Unit.green_m, lc))
        Else
            Dim pc As New PercentConverter(Percent.Unit.percent, Percent.Unit.green_percent)
            displayOptions.Add(New PrimingRulesUnitConverterEnumerationWrapper(Percent.Unit.percent, pc))
            displayOptions.Add(New PrimingRulesUnitConverterEnumerationWrapper(Percent.Unit.green_percent, pc))
        End If

        ' The list is replaced on every initialization, so the choices always follow the
        ' measurement type of the current row.
        Me.DataSource = displayOptions

    End Sub

    ''' <summary>
    ''' Runs once before the type is first used; LicenseManager.Validate throws if no valid license
    ''' is granted, so the class cannot be used without one.
    ''' </summary>
    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(EditControlPrimingRulesLocalizedEnumerationUnitConverter))
    End Sub

End Class


<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class LocalizableEnumerationWrapper
    ''' <summary>
    ''' The PI_ constants hold property names through NameOf, so binding code can refer to them as
    ''' strings that stay in step with any rename.
    ''' </summary>
    Public Const PI_DATA_MEMBER As String = NameOf(DataMember)
    Public Property DataMember As [Enum]
    Public Const PI_DISPLAY_MEMBER As String = NameOf(DisplayMember)
    Public ReadOnly Property DisplayMember() As String
        Get
            ' A Nothing enum gives an empty display text rather than a lookup.
            If Me.DataMember IsNot Nothing Then
                Return UUBase.LocalizableDescriptionAttribute.GetEnumDescription(Me.DataMember, 0)
            End If
            Return String.Empty
        End Get
    End Property

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(LocalizableEnumerationWrapper))
    End Sub
End Class

''' <summary>
''' Pairs an enum value with the converter that names it, so a combo box can bind DataMember as the
''' value and DisplayMember as the text.
''' </summary>
<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class PrimingRulesUnitConverterEnumerationWrapper

    Public Const PI_DATA_MEMBER As String = NameOf(DataMember)

    Public Property DataMember As [Enum]


    Public Property UnitConverter As UnitConverter

    Public Sub New(ByVal dataMember As [Enum], ByVal unitConverter As UnitConverter)
        Me.DataMember = dataMember
        Me.UnitConverter = unitConverter
    End Sub

    Public Const PI_DISPLAY_MEMBER As String = NameOf(DisplayMember)

    Public ReadOnly Property DisplayMember() As String
        Get
            If Me.DataMember IsNot Nothing Then
                ' Parsing the value's own ToString gives back the same enum value, and CInt turns
                ' it into its underlying integer, which indexes the converter's names; for
                ' example, a member whose underlying value is 1 is shown as getName(1).
                Return Me.UnitConverter.getName(CInt(System.Enum.Parse(Me.DataMember.GetType, Me.DataMember.ToString)))
            End If
            Return String.Empty
        End Get
    End Property

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(PrimingRulesUnitConverterEnumerationWrapper))
    End Sub

End Class

<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class GridColumnPrimingRulesLocalizedEnumerationUnitConverter
    Inherits GridColumn

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(GridColumnPrimingRulesLocalizedEnumerationUnitConverter))
    End Sub
End Class

''' <summary>
''' Inherit this for a new grid column. Allows also for displaying the correct unit (ValueMember)
''' </summary>
''' <remarks>Every subclass needs to implement base behavior properties like this::
''' 
''' <code>Public WithEvents GridCol_magentaVolume As GridColumnMultiColumnGenericComboBox</code>
'''
''' </remarks>
<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class GridColumnMultiColumnGenericComboBox
    Inherits GridColumn
    Implements IDisplayDecimalsWithBasicUnits

    ''' <summary>
    ''' RefreshDisplayValues does nothing while this is Nothing or empty, and RefreshEditors hands
    ''' the list unchanged to the editor arguments.
    ''' </summary>
    Private _multiColumnComboBoxWrappers As List(Of AbstractMultiColumnComboBoxWrapper)


    ''' <summary>
    ''' The field arrays below are not read by this class itself; they are passed as they are into
    ''' MultiColumnComboBoxInputArguments.
    ''' </summary>
    Private _columns() As String

    Private _columnHeaders() As String
    Private _displayIndex As Integer


    Private _enum_type As Type

    Private _ValueMember As String

    Private _DisplayBaseUnits As Boolean
    Private _DisplayTrailingZeros As Boolean
    Private _DisplayedDigits As Integer

    Public ReadOnly Property ValueMember As String
        Get
            Return _ValueMember
        End Get
    End Property

    Public Property DisplayBaseUnits As Boolean Implements IDisplayDecimalsWithBasicUnits.DisplayBaseUnits
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)

            ' Assigning the current value returns early, so no wrappers are reformatted and no
            ' editors are rebuilt.
            If Equals(value, _DisplayBaseUnits) Then Exit Property
            _DisplayBaseUnits = value

            RefreshDisplayValues()
        End Set
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _DisplayTrailingZeros
        End Get
        Set(value As Boolean)
            If Equals(value, _DisplayTrailingZeros) Then Exit Property

            _DisplayTrailingZeros = value

            RefreshDisplayValues()
        End Set
    End Property

    '''<summary>Determines the presentation format for decimals.</summary>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _DisplayedDigits
        End Get
        Set(value As Integer)
            If Equals(value, _DisplayedDigits) Then Exit Property
            _DisplayedDigits = value

            RefreshDisplayValues()
        End Set
    End Property

    ''' <summary>
    ''' Every wrapper is reformatted before the editors are rebuilt, so the new editor parameters
    ''' carry the reformatted texts.
    ''' </summary>
    Private Sub RefreshDisplayValues()
        If _multiColumnComboBoxWrappers Is Nothing Then Exit Sub
        ' An empty list also skips RefreshEditors, so EditorParams stays as it was.
        If _multiColumnComboBoxWrappers.Count = 0 Then Exit Sub

        For Each comboBoxWrapper In _multiColumnComboBoxWrappers
            comboBoxWrapper.FormatDisplayValues(DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros)
        Next

        'Refresh.
        RefreshEditors()
    End Sub


    Protected Sub RefreshEditors()
        ' Each call builds a new one-element parameter array from the current fields and replaces
        ' the previous EditorParams.
        Me.EditorParams = New Object() {New MultiColumnComboBoxInputArguments(_multiColumnComboBoxWrappers, _ValueMember, _columns, _columnHeaders, _displayIndex, _enum_type)}

    End Sub

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(GridColumnMultiColumnGenericComboBox))
    End Sub

End Class

<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public Class PrimerMultiColumnComboBoxWrapper
    Inherits AbstractMultiColumnComboBoxWrapper


    ''' <summary>
    ''' Supplies both unit indexes for the weight text; the index chosen depends on
    ''' _displayBaseUnits.
    ''' </summary>
    Private _weightConverter As UUBase.Common.Math.Units.WeightConverter
    Private _displayBaseUnits As Boolean
    Private _displayedDigits As Integer
    Private _showTrailingZeros As Boolean


    Public Const PI_PRIMER As String = NameOf(Primer)
    Public Property Primer As UUBase.Common.Core.Primer


    Public Const PI_ID As String = NameOf(ID)
    Public Property ID As String

    Public Const PI_DATABASE_ID As String = NameOf(DatabaseID)
    Public Property DatabaseID As String

    Public Const PI_SUPPLIER As String = NameOf(Supplier)
    Public Property Supplier As String


    Public Const PI_WEIGHT As String = NameOf(Weight)
    Public Property Weight As String

    ''' <summary>
    ''' The settings are cached in fields because the private overload that builds the texts takes
    ''' no arguments.
    ''' </summary>
    Public Overrides Sub FormatDisplayValues(display_base_units As Boolean, displayed_digits As Integer, show_trailing_zeros As Boolean)

        _displayBaseUnits = display_base_units
        _displayedDigits = displayed_digits
        _showTrailingZeros = show_trailing_zeros

        FormatDisplayValues()
    End Sub

    ''' <summary>
    ''' The returned names are in the same order as the headers from GetColumnHeaders, so position 3
    ''' in each is the weight column.
    ''' </summary>
    Public Shared Function GetColumns() As String()

        Return {My.Resources.PrimerName,
                     My.Resources.PrimerDatabaseId,
                     My.Resources.PrimerSupplier,
                     My.Resources.PrimerWeight
                     }
    End Function


    Public Shared Function GetColumnHeaders() As String()

        Return {My.Resources.str_Name,
                     My.Resources.str_ID1,
                     My.Resources.str_Supplier,
                     My.Resources.str_Weight1
        }
    End Function

    Public Shared Function GetValueMember() As String


        ' Returns the enum member's name as text, so the value member is the string "UnitWeight".
        Dim val As String = System.Enum.GetName(GetType(primerColumn), primerColumn.UnitWeight)

        Return val
    End Function

    Private Overloads Sub FormatDisplayValues()

        ' A missing primer clears all four texts, so no values are left over from an earlier
        ' primer.
        If Primer IsNot Nothing Then
            ID = Primer.ID
            Supplier = Primer.ManufacturerName

            ' DatabaseID comes from PrimerID, while ID comes from the primer's ID property.
            DatabaseID = Primer.PrimerID
            ' The weight is formatted in the base unit when base units are displayed, otherwise in
            ' the target unit, using the cached digit count and trailing-zero setting.
            Weight = Primer.UnitWeight.FormatDecimal(_weightConverter, If(_displayBaseUnits, _weightConverter.BaseIndex, _weightConverter.TargetIndex), _displayedDigits, _showTrailingZeros)
        Else
            ID = String.Empty
            Supplier = String.Empty
            Weight = String.Empty
            DatabaseID = String.Empty
        End If
    End Sub

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(PrimerMultiColumnComboBoxWrapper))
    End Sub

End Class

''' <summary>
''' This class is for every attribute in the data source that implements the IDisplayDecimals interface. 
''' If the DisplayedDigits value changes, it will refresh the column and update all sub-values.
''' </summary>
''' <remarks>
''' Every subclass needs to implement base behavior properties like this::
'''
''' Inherit this for a new grid column. Allows also for displaying the correct base unit.
''' </remarks>
<System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))> Public MustInherit Class GridColumnDecimals
    Inherits GridColumn
    Implements IDisplayDecimals

    Private _DisplayedDigits As Integer
    Private _DisplayTrailingZeros As Boolean
    Private _EmptyInputIsNaN As Boolean


    ''' <summary>
    ''' Every display setter calls this before raising its change notification, so listeners see
    ''' editors that already use the new value.
    ''' </summary>
    Protected MustOverride Sub RefreshEditors()


    ''' <summary>
    ''' These constants match the property names passed to OnPropertyChanged below.
    ''' </summary>
    Public Const PI_DISPLAYED_DIGITS = "DisplayedDigits"
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _DisplayedDigits
        End Get
        Set(value As Integer)

            ' Equal values return early, so no rebuild and no notification happen.
            If value = _DisplayedDigits Then Exit Property
            _DisplayedDigits = value

            RefreshEditors()
            Me.OnPropertyChanged("DisplayedDigits")

        End Set
    End Property


    Public Const PI_DISPLAY_TRAILING_ZEROS = "DisplayTrailingZeros"
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _DisplayTrailingZeros
        End Get
        Set(value As Boolean)

            If Equals(value, _DisplayTrailingZeros) Then Exit Property
            _DisplayTrailingZeros = value


            RefreshEditors()
            OnPropertyChanged("DisplayTrailingZeros")
        End Set
    End Property

    Public Const PI_EMPTY_INPUT_IS_NAN = "EmptyInputIsNaN"
    Public Property EmptyInputIsNaN() As Boolean
        Get
            Return _EmptyInputIsNaN
        End Get
        Set(ByVal value As Boolean)

            ' Unlike the other setters, this one has no equality check, so every assignment, even
            ' of the same value, rebuilds the editors and raises a change notification.
            _EmptyInputIsNaN = value

            RefreshEditors()
            Me.OnPropertyChanged("EmptyInputIsNaN")
        End Set
    End Property

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(GridColumnDecimals))
    End Sub

    ''' <summary>
    ''' The constructors are protected, so only subclasses can create the column; the named overload
    ''' passes the column name to GridColumn.
    ''' </summary>
    Protected Sub New()
    End Sub

    Protected Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

End Class
