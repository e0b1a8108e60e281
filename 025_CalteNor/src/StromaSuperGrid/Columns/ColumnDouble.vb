' Configures a SuperGrid column whose cells are edited through GridDoubleInput, with optional unit
' conversion, rounding, value limits and display options. Most setters store their value and call
' UpdateEditorParams, which rebuilds a GridDoubleInputArguments object as the only element of the
' base EditorParams. The unit-related setters also call UpdateHeaderText, which rebuilds the
' visible header from the bare text kept in _headerTextWithoutUnits. Assigning a UnitConverter
' refreshes both and switches filtering on. EditorType and EditorParams are shadowed so that
' assigning them through this class throws, leaving the constructor-chosen editor and the
' internally built arguments in place.
#Region "................. IMPORTS .................."

Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Math.Units
Imports UUBase.Business.Columns

#End Region

Namespace StromaSuperGrid.Columns

    ''' <summary>
    ''' Components of a Grid-Cell which represents a Double/Int-value with it's units in the header.
    ''' </summary>
    <LicenseProvider(GetType(AltLicenseProvider))>
    Public Class ColumnDouble
        Inherits GridColumn
        Implements ISupergridColumnDisplayUnits, ISupergridColumnRounder, IDisplayDecimals

#Region "Attributes"

        ''' <summary>Get or set the HeaderText without units.</summary>
        Public Property HeaderTextWithoutUnits As String
            Get
                Return Me._headerTextWithoutUnits
            End Get
            Set(value As String)
                ' VB's <> treats Nothing and an empty string as equal, so switching between them
                ' stores nothing and leaves the header unchanged.
                If Me._headerTextWithoutUnits <> value Then
                    Me._headerTextWithoutUnits = value
                    Me.UpdateHeaderText()
                End If
            End Set
        End Property
        ''' <summary>Store a text-stripped, header-copy.</summary>
        Private _headerTextWithoutUnits As String

        ''' <summary>Get or set the UnitConverter.</summary>
        Public Property UnitConverter As UnitConverter Implements ISupergridColumnDisplayUnits.UnitConverter
            Get
                Return Me._uc
            End Get
            Set(value As UnitConverter)
                If Me._uc IsNot value Then
                    Me._uc = value
                    Me.UpdateHeaderText()
                    Me.UpdateEditorParams()

                    ' Filtering is turned on when a converter is set, but it is left as it is when
                    ' the converter is cleared to Nothing.
                    If value IsNot Nothing Then
                        EnableFiltering = Tbool.[True]
                    End If
                End If
            End Set
        End Property
        ''' <summary>Store the UnitConverter.</summary>
        Private _uc As UnitConverter

        ''' <summary>Get or set UnitConverting's BaseUnit setting.</summary>
        Public Property DisplayBaseUnits As Boolean Implements ISupergridColumnDisplayUnits.DisplayBaseUnits
            Get
                Return Me._displayBaseUnits
            End Get
            Set(value As Boolean)
                ' The value is stored without a change check. The header and editor arguments are
                ' refreshed here only while a converter exists; otherwise the flag is picked up by
                ' the next UpdateHeaderText or UpdateEditorParams call, such as the one made when
                ' a converter is assigned.
                Me._displayBaseUnits = value
                If Me._uc IsNot Nothing Then
                    Me.UpdateHeaderText()
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        Private _displayBaseUnits As Boolean = False

        ''' <summary>Gets or sets whether to display the units in the Header (true) or next to the SuperGridCell (false).</summary>
        Public Property DisplayUnitsInHeader As Boolean Implements ISupergridColumnDisplayUnits.DisplayUnitsInHeader
            Get
                Return Me._displayUnitsInHeader
            End Get
            Set(value As Boolean)
                If Me._displayUnitsInHeader <> value Then
                    ' Only the header depends on this flag, and it is not part of the editor
                    ' arguments, so UpdateEditorParams is not called.
                    Me._displayUnitsInHeader = value
                    Me.UpdateHeaderText()
                End If
            End Set
        End Property
        Private _displayUnitsInHeader As Boolean = True

        ''' <summary>
        ''' Gets the name of the BaseUnit or the SourceUnit of the UnitConverter.
        ''' </summary>
        Public ReadOnly Property DisplayUnitString As String
            Get
                If Me.UnitConverter IsNot Nothing Then
                    ' The unit name is looked up by index through getName, while the header reads
                    ' BaseUnit or TargetUnit instead. With no converter the result is an empty
                    ' string.
                    Return If(Me.DisplayBaseUnits, Me.UnitConverter.getName(Me.UnitConverter.BaseIndex), Me.UnitConverter.getName(Me.UnitConverter.TargetIndex))
                End If

                Return String.Empty
            End Get
        End Property

        ''' <summary>Gets or sets RoundingProvider.</summary>
        Public Property RoundingProvider As UUBase.Common.Math.Rounding Implements ISupergridColumnRounder.RoundingProvider
            Get
                Return Me._roundingProvider
            End Get
            Set(value As UUBase.Common.Math.Rounding)
                If Me._roundingProvider IsNot value Then
                    Me._roundingProvider = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        Private _roundingProvider As UUBase.Common.Math.Rounding

        ''' <summary>Gets or sets whether to display the TrailingZeros.</summary>
        Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
            Get
                Return Me._displayTrailingZeros
            End Get
            Set(value As Boolean)
                If Me._displayTrailingZeros <> value Then
                    Me._displayTrailingZeros = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        Private _displayTrailingZeros As Boolean

        ''' <summary>Get or set rounding('s Digits).</summary>
        Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
            Get
                ' The getter reports 0 digits when there is no rounding provider.
                If RoundingProvider IsNot Nothing Then
                    Return RoundingProvider.Digits
                Else
                    Return 0
                End If
            End Get
            Set(value As Integer)
                ' Assigning through the RoundingProvider property rather than the field makes its
                ' setter rebuild the editor arguments. For example, with a provider whose Digits
                ' is 2, setting 2 does nothing. Setting 3 replaces the whole provider with a new
                ' one from GetRoundingToNearestNthValue(3).
                If (RoundingProvider Is Nothing) OrElse
                    (RoundingProvider.Digits <> value) Then
                    RoundingProvider = UUBase.Common.Math.Rounding.GetRoundingToNearestNthValue(value)
                End If
            End Set
        End Property

        ''' <summary>Get or set the text that is ignored in the cells.</summary>
        Public Property IgnoreText As String
            Get
                Return Me._ignoreText
            End Get
            Set(value As String)
                ' This uses the same rule as the header text, where Nothing and an empty string
                ' count as equal.
                If Me._ignoreText <> value Then
                    Me._ignoreText = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        Private _ignoreText As String

        Public Property MinAllowedValue As Double
            Get
                Return Me._minAllowedValue
            End Get
            Set(value As Double)
                ' The limits start open (no minimum, no maximum). Each setter stores its own value
                ' independently of the other limit.
                If Me._minAllowedValue <> value Then
                    Me._minAllowedValue = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        ''' <summary>Store the allowed minimum value for this Columnn's cells.</summary>
        Private _minAllowedValue As Double = Double.NegativeInfinity

        Public Property MaxAllowedValue As Double
            Get
                Return Me._maxAllowedValue
            End Get
            Set(value As Double)
                ' Because of the <> comparison, assigning NaN always counts as a change, since NaN
                ' never equals itself.
                If Me._maxAllowedValue <> value Then
                    Me._maxAllowedValue = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        ''' <summary>Store the allowed maximum value for this Columnn's cells.</summary>
        Private _maxAllowedValue As Double = Double.PositiveInfinity

        ''' <summary>Get or set if to display ZeroValue.</summary>
        Public Property ShowZeroValue As Boolean
            Get
                Return Me._showZeroValue
            End Get
            Set(value As Boolean)
                If Me._showZeroValue <> value Then
                    Me._showZeroValue = value
                    Me.UpdateEditorParams()
                End If
            End Set
        End Property
        Private _showZeroValue As Boolean = False

        Public Sub New()
            ' This delegates with an empty header, so the header stays blank until
            ' HeaderTextWithoutUnits is set.
            Me.New(String.Empty)
        End Sub

        ''' <summary>
        ''' A column edited in the grid's double input, which takes and shows the values in the
        ''' column's unit.
        ''' </summary>
        Public Sub New(ByVal headerText As String)
            MyBase.New(headerText)
            MyBase.EditorType = GetType(CalteNor.StromaSuperGrid.CellEditor.GridDoubleInput)
            ' The bare text is kept separately so a unit can be added to or removed from the
            ' header later. No converter exists yet, so the base header needs no unit part.
            Me._headerTextWithoutUnits = headerText
            ' Editor arguments therefore exist from construction, carrying the open limits and the
            ' other defaults.
            Me.UpdateEditorParams()
        End Sub

#End Region

#Region "Functions"

        Shared Sub New()
            ' Validation runs once per type, and a failed license makes any use of ColumnDouble
            ' fail.
            LicenseManager.Validate(GetType(ColumnDouble))
        End Sub

        Private Sub UpdateHeaderText()
            ' The bare header is used when units are not wanted in the header or no converter is
            ' set. Otherwise the resource format string receives the bare header as argument 0
            ' and, as argument 1, the base unit when _displayBaseUnits is True or the target unit
            ' when it is False.
            If Not Me.DisplayUnitsInHeader OrElse Me._uc Is Nothing Then
                MyBase.HeaderText = Me._headerTextWithoutUnits
            Else
                MyBase.HeaderText = String.Format(My.Resources.ResourceManager.GetString("Supergrid_Headers_Units_General"), Me._headerTextWithoutUnits, If(Me._displayBaseUnits, Me._uc.BaseUnit, Me._uc.TargetUnit))
            End If
        End Sub

        ''' <summary>
        ''' Shadows hides the base property only for code that refers to a ColumnDouble, while a
        ''' GridColumn reference reaches the base property directly. The setter throws, so the
        ''' editor chosen in the constructor stays in place.
        ''' </summary>
        Public Shadows Property EditorType As Type
            Get
                Return MyBase.EditorType
            End Get
            Set(value As Type)
                Throw New Exception("Message")
            End Set
        End Property

        Public Shadows Property EditorParams As Object
            Get
                ' The getter returns the array built by UpdateEditorParams, cast to Object(). The
                ' setter throws, so the arguments change only through this class's properties.
                Return CType(MyBase.EditorParams, Object())
            End Get
            Set(value As Object)
                Throw New Exception("MultiColumnComboBoxInputArgument is read only")
            End Set
        End Property

        Private Sub UpdateEditorParams()
            ' The arguments are positional, and ShowZeroValue is read through its property, which
            ' returns the same field. Each call creates a new array and argument object that
            ' replace the previous ones.
            MyBase.EditorParams = New Object() {New CalteNor.StromaSuperGrid.CellEditor.GridDoubleInputArguments(Me._uc, Me._displayBaseUnits, Me._roundingProvider, Me._ignoreText, Me._displayTrailingZeros, Me.ShowZeroValue, Me._minAllowedValue, Me._maxAllowedValue)}
        End Sub

#End Region

    End Class

End Namespace
