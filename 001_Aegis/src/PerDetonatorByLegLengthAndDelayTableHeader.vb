' Defines one column header for a per-detonator table keyed by leg length and delay, and makes its
' editable properties depend on which field the column shows. ColumnValue selects the field;
' setting it rebuilds the shared _unitConverter through setUnitConverter, and later calls read
' that field. getValue builds the raw cell value from a detonator, leg length, count and delay,
' and GetFormattedValue and GetValueForFiltering turn that value into display text or a rounded
' filter value. The ICustomTypeDescriptor members narrow the properties a property grid shows to
' those GetAllowedProperties allows for the current field.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports calmeZo.UI.Misc
Imports UUBase

Public Class PerDetonatorByLegLengthAndDelayTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Detonator")>
        <TableFieldType("Text")>
        Detonator = 0

        <LocalizableDescription("str_Delay")>
        <TableFieldType("Numeric")>
        Delay = 1

        <LocalizableDescription("str_Delay_Number")>
        <TableFieldType("Numeric")>
        DelayNumber

        <LocalizableDescription("str_Count")>
        <TableFieldType("Numeric")>
        Count

        <LocalizableDescription("str_blank")>
        <TableFieldType("None")>
        Blank

        <LocalizableDescription("str_Leg_Length")>
        <TableFieldType("Numeric")>
        LegLength
    End Enum

    ''' <summary>
    ''' Specifies the column value in the point hole table
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            Return CType(Value, TableField)
        End Get
        Set(value As TableField)
            ' Assigning the current field again does nothing. A real change resets the unit
            ' postfix to Header and rebuilds the converter before raising PropertyChanged, so
            ' listeners see the new converter.
            If Me.Value <> CType(value, Integer) Then
                Me.Value = value
                Me.UnitPostfix = TableHeader.PostfixOptions.Header
                setUnitConverter()

                OnPropertyChanged(NameOf(ColumnValue))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the UnitConverter corresponding to the property ColumnValue
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setUnitConverter()
        ' Count, DelayNumber and Blank use no converter, so _unitConverter is cleared for those
        ' columns.
        Select Case Value
            ' Detonator and LegLength share the length converter built with metres and feet,
            ' because the detonator cell shows a leg length in brackets.
            Case TableField.Detonator, TableField.LegLength
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.m,
                                                                              UUBase.Common.Math.Units.Length.Unit.ft)
            ' Both units are milliseconds here, so Delay values pass through this converter
            ' unchanged.
            Case TableField.Delay
                _unitConverter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.unit.ms,
                                                                            UUBase.Common.Math.Units.Time.unit.ms)
            Case Else
                _unitConverter = Nothing
        End Select
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Returns a user friendly summary of the table header
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
        Dim retVal As String

        ' Text the user set as the header always wins. Without it, a Blank column shows the
        ' literal "Detonator" and any other field shows the localized title resource.
        If String.IsNullOrEmpty(_headerText) Then
            If Value = TableField.Blank Then
                retVal = "Detonator"
            Else
                retVal = My.Resources.UI_Strings.str_Detonator_by_Leg_Length_and_Delay_Time
            End If
        Else
            retVal = _headerText
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Returns the corresponding value of the column
    ''' </summary>
    ''' <param name="detonator">Detonator</param>
    ''' <param name="leg_length">Leg Length</param>
    ''' <param name="leg_length_count">Count Data</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getValue(
        detonator As UUBase.Common.Core.Detonator,
        leg_length As Double,
        leg_length_count As Integer,
        display_base_units As Boolean,
        delay As Double) As Object

        Dim retval As Object
        Dim ropt As Boolean

        ' ropt is True only when the header's units are Project; in that case the base leg length
        ' is shown rather than the converted one.
        If Not Units = UnitType.Project Then
            ropt = False
        Else
            ropt = True
        End If

        Select Case Value
            Case TableField.Detonator
                ' Refreshes _unitConverter from the current field before use, so a converter left
                ' from an earlier field cannot leak into this cell.
                setUnitConverter()

                If _unitConverter Is Nothing Then
                    retval = String.Empty
                ElseIf Not Double.IsNaN(leg_length) Then
                    Dim legLen As Double = _unitConverter.ConvertFromBase(leg_length)

                    If ropt Then
                        legLen = leg_length
                    End If

                    retval = String.Format("{0}({1})", detonator.Name, formatColumnValue(legLen, display_base_units))
                Else
                    Dim maxLegLength As UUBase.Common.Core.DetonatorLegLength = detonator.GetMaxLegLength()

                    If maxLegLength IsNot Nothing Then
                        Dim maxLen As Double = maxLegLength.LegLength
                        Dim maxLenConverted As Double = _unitConverter.ConvertFromBase(maxLen)
                        Dim displayLen As Double = If(ropt, maxLen, maxLenConverted)

                        retval = String.Format("{0}({1})", detonator.Name, formatColumnValue(displayLen, display_base_units))
                    Else
                        retval = String.Format(My.Resources.UI_Strings.String4162, detonator.Name)
                    End If
                End If

            ' Count returns the integer unchanged; GetFormattedValue later prints it with ToString
            ' and no units.
            Case TableField.Count : retval = leg_length_count
            Case TableField.DelayNumber
                Dim delayMultiple As Double

                ' The delay arrives in seconds and the detonator lookup takes milliseconds, so
                ' 0.025 s is passed as 25.
                delayMultiple = detonator.GetDelayNumberFromDelayTime(UUBase.Common.Math.Units.Time.Convert(delay,
                                                                                                            UUBase.Common.Math.Units.Time.unit.sec,
                                                                                                            UUBase.Common.Math.Units.Time.unit.ms))

                ' A delay number is returned only for pyrotechnic detonators and only when the
                ' lookup gives a number; otherwise the cell is Nothing and formats as empty text.
                If detonator.IsPyrotechnic AndAlso Not Double.IsNaN(delayMultiple) Then
                    retval = delayMultiple
                Else
                    retval = Nothing
                End If

            ' Delay is returned in milliseconds, so 0.025 s becomes 25, matching the ms-to-ms
            ' converter set for this field.
            Case TableField.Delay : retval = UUBase.Common.Math.Units.Time.Convert(delay,
                                                                                   UUBase.Common.Math.Units.Time.unit.sec,
                                                                                   UUBase.Common.Math.Units.Time.unit.ms)
            Case TableField.LegLength : retval = leg_length
            Case Else : retval = Nothing
        End Select

        Return retval
    End Function

    ''' <summary>
    ''' Returns value which can be used for sorting the table.
    ''' </summary>
    ''' <param name="value">Original value which needs to be converted into the value which can be used as sorting value.</param>
    ''' <param name="dataSource">Data source from where the given value is acquired.</param>
    ''' <param name="isProjectMetric">Returns the value in project metric</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetValueForSorting(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        ' Sorting uses the raw cell value, so numbers sort by their base value rather than their
        ' displayed, converted or rounded text.
        Return value
    End Function

    ''' <summary>
    ''' Returns value which can be used for filtering the table.
    ''' </summary>
    ''' <param name="value">Original value which needs to be converted into the value which can be used as sorting value.</param>
    ''' <param name="dataSource">Data source from where the given value is acquired</param>
    ''' <param name="isProjectMetric">Returns the value in project metric</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetValueForFiltering(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Dim retVal As Object
        Dim ldepth As Double

        ' Only Double values are converted and rounded for filtering, so filtering matches what
        ' the user sees; strings, integers and Nothing pass through unchanged.
        If TypeOf value Is Double Then
            ldepth = CDbl(value)

            Dim tmpValue As Double
            ' _unitConverter reflects whichever field the last setUnitConverter call used; when it
            ' is Nothing, as for DelayNumber, the value is only rounded.
            If _unitConverter IsNot Nothing Then
                tmpValue = convert(ldepth, isProjectMetric)
            Else
                tmpValue = ldepth
            End If

            retVal = _roundingProvider.Round(tmpValue)
        Else
            retVal = value
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Returns the corresponding value in the format of the column as string
    ''' </summary>
    ''' <param name="value">Value</param>
    ''' <param name="dataSource">Data Source</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetFormattedValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As String
        Dim retVal As String

        Try
            ' A Nothing cell, such as a non-pyrotechnic DelayNumber, shows as empty text instead
            ' of reaching CDbl.
            If value IsNot Nothing Then
                Dim tmpValue As Double

                Select Case Me.Value
                    Case TableField.Detonator,
                    TableField.Count
                        ' Detonator text was already formatted in getValue, and counts need no
                        ' units.
                        retVal = value.ToString()
                    Case TableField.DelayNumber
                        ' Delay numbers are formatted without project units, because they have no
                        ' unit.
                        retVal = formatColumnValue(CDbl(value), False)
                    Case TableField.Delay
                        ' This sets the shared rounding provider to significant figures, and the
                        ' setting stays in place for every later call that rounds with it.
                        _roundingProvider.RoundingOption = UUBase.Common.Math.Rounding.RoundingOptions.Significant
                        retVal = formatColumnValue(CDbl(value), isProjectMetric)
                    Case TableField.LegLength
                        ' The converter is rebuilt before converting so the leg length is
                        ' converted with the length converter even if another field set it last.
                        setUnitConverter()
                        tmpValue = convert(CDbl(value), isProjectMetric)
                        retVal = formatColumnValue(tmpValue, isProjectMetric)
                    Case Else
                        retVal = String.Empty

                End Select
            Else
                retVal = String.Empty
            End If
        Catch ex As Exception
            retVal = My.Resources.UI_Strings.str_Err
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Returns list of properties which are allowed for the current type of table.
    ''' By default returns properties related to displaying single value column.
    ''' </summary>
    ''' <param name="column">Column for which the allowed properties will be figured out.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllowedProperties(column As TableField) As List(Of String)
        Dim allow_list As List(Of String)

        ' move common properties to the new list
        allow_list = GetBasicProperties()

        ' Count and Blank fall through with only the basic properties, DelayNumber adds rounding
        ' without units, and the other three fields add both rounding and unit properties.
        Select Case column
            Case TableField.Detonator
                allow_list.AddRange(GetRoundingProperties(False))
                allow_list.AddRange(GetUnitProperties())
            Case TableField.Delay
                allow_list.AddRange(GetRoundingProperties(False))
                allow_list.AddRange(GetUnitProperties())
            Case TableField.DelayNumber
                allow_list.AddRange(GetRoundingProperties(False))
            Case TableField.LegLength
                allow_list.AddRange(GetRoundingProperties(False))
                allow_list.AddRange(GetUnitProperties())
        End Select

        Return allow_list
    End Function

    ''' <summary>
    ''' Returns properties of this object based on the given attributes.
    ''' </summary>
    ''' <param name="attributes">Array of attributes</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        Dim properties As PropertyDescriptorCollection
        Dim filters As PropertyDescriptorCollection

        ' Load all properties of the class first
        properties = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Building from a one-slot array and removing that slot gives an empty collection that
        ' accepts the Add calls below.
        filters = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filters.RemoveAt(0)

        ' The filter follows the current ColumnValue, so changing the field changes which
        ' properties the grid lists the next time it asks.
        Dim allowed_properties As List(Of String) = GetAllowedProperties(ColumnValue)

        For Each pd As PropertyDescriptor In properties
            If Not allowed_properties.Contains(pd.Name) Then
                Continue For
            End If

            filters.Add(pd)
        Next

        Return filters
    End Function

#Region "ICustomTypeDescriptor Members"

    ''' <summary>
    ''' Each member below hands the call back to TypeDescriptor with noCustomTypeDesc set to True,
    ''' keeping default behaviour and avoiding recursion; only the two GetProperties overloads apply
    ''' the field-based filter.
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every property descriptor, filtered or not, belongs to this header instance itself.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

    ''' <summary>
    ''' A designer collection editor whose Add button always creates this header type.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerDetonatorByLegLengthAndDelayTableHeader)}
        End Function

        ''' <summary>
        ''' The empty override makes the editor's Help button do nothing.
        ''' </summary>
        Protected Overrides Sub ShowHelp()

        End Sub
    End Class

End Class
