' Defines one column of a per-ring-set table and how the property grid edits it. The chosen
' TableField, kept in the base Value, decides three things: how getValue fills a cell for one ring
' set, how getTotal fills the totals cell for a scenario, and which properties
' GetFilteredProperties exposes. For the CustomFormula field, an NCalc expression is built lazily
' from the formula text and cached. Its parameters are refilled from each ring set, and after the
' first failure every later call returns the same error text. Setting ColumnValue or CustomFormula
' rebuilds the unit converter, and setting CustomFormula also clears the cached expression and the
' failure state.
Imports Aegis.RingSet
Imports calmeZo.GlobalResources
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports UUBase

Public Class PerRingSetTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Cached parsed formula, created on first evaluation and reused for every ring set; set back
    ''' to Nothing whenever CustomFormula changes.
    ''' </summary>
    Private _expression As NCalc.Expression
    ''' <summary>
    ''' Once True, getCustomFormulaResult stops evaluating and returns the stored error text until
    ''' CustomFormula changes or createExpression runs again.
    ''' </summary>
    Private _customEvaluationFailed As Boolean
    ''' <summary>
    ''' Message of the exception that set _customEvaluationFailed, repeated in each later error
    ''' cell.
    ''' </summary>
    Private _failureMessage As String

    ''' <summary>
    ''' Collection editor whose "add" action can only create PerRingSetTableHeader items.
    ''' </summary>
    Public Class CollectionEditor
        Inherits Design.CollectionEditor
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerRingSetTableHeader)}
        End Function
    End Class

    ''' <summary>
    ''' The column keeps the enum's numeric value in the base Value, so renumbering members changes
    ''' the meaning of stored values.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_per_ringset_table_id")> Id
        <LocalizableDescription("str_per_ringset_table_ringcount")> RingCount
        <LocalizableDescription("str_per_ringset_table_totallengthdrilled")> TotalLengthDrilled
        <LocalizableDescription("str_per_ringset_table_totalchargelength")> TotalChargeLength
        <LocalizableDescription("str_per_ringset_table_totalchargeweight")> TotalChargeWeight
        <LocalizableDescription("str_per_ringset_table_breakthroughcount")> BreakThroughCount
        <LocalizableDescription("str_per_ringset_table_pivotcount")> PivotCount
        <LocalizableDescription("str_per_ringset_table_chargecount")> ChargeCount
        <LocalizableDescription("str_per_ringset_table_primercount")> PrimerCount
        <LocalizableDescription("str_per_ringset_table_detonatorcount")> DetonatorCount
        <LocalizableDescription("str_per_ringset_table_holecount")> HoleCount
        <LocalizableDescription("str_per_ringset_table_blank")> Blank
        ''' <summary>
        ''' The explicit 18 skips 12 to 17, so SurveyedHoleCount, DrillID and ReferenceLineID take
        ''' 19, 20 and 21.
        ''' </summary>
        <LocalizableDescription("str_per_ringset_table_customformula")> CustomFormula = 18
        <LocalizableDescription("str_per_ringset_table_surveyedholecount")> SurveyedHoleCount
        <LocalizableDescription("str_per_ringset_table_drillid")> DrillID
        <LocalizableDescription("str_per_ringset_table_referencelineid")> ReferenceLineID
    End Enum

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"
    ''' <summary>
    ''' Must match the CustomFormula property name, because GetFilteredProperties keeps descriptors
    ''' by comparing their Name with this list.
    ''' </summary>
    Public Const CUSTOM_FORMULA_PROPERTY_IDENTIFIER = "CustomFormula"

    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            Return CType(MyBase.Value, TableField)
        End Get
        Set(value As TableField)
            ' Work is done only on a real change, so assigning the same field keeps the user's
            ' unit postfix.
            If Not Me.Value = value Then
                Me.Value = value
                ' A new field resets the unit postfix to Header and picks a matching converter,
                ' because the previous field's unit may not apply.
                Me.UnitPostfix = PostfixOptions.Header
                SetUnitConverter()
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property

    <LocalizableDisplayName("str_Custom_Formula")>
    <LocalizableDescription("str_Display_the_results_of_custom_formula")>
    Public Property CustomFormula As String
        Get
            ' The formula text is stored in the base Tag.
            Return MyBase.Tag
        End Get
        Set(value As String)
            If Not String.Compare(MyBase.Tag, value) = 0 Then
                MyBase.Tag = value
                ' Dropping the cached expression forces a re-parse of the new text on the next
                ' evaluation, and clearing the flag lets that evaluation run instead of returning
                ' the old error.
                _expression = Nothing
                _customEvaluationFailed = False
                ' Called here too because the converter also depends on ColumnValue, which may
                ' already be CustomFormula.
                SetUnitConverter()
                OnPropertyChanged("CustomFormula")
            End If
        End Set
    End Property

    Private Sub SetUnitConverter()
        Select Case ColumnValue
            ' Length fields and the custom formula share a metre/foot converter, and weight uses
            ' kg/lb. Count and text fields get Nothing.
            Case TableField.TotalLengthDrilled, TableField.TotalChargeLength, TableField.CustomFormula
                _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)
            Case TableField.TotalChargeWeight
                _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.kg, UUBase.Common.Math.Units.Weight.unit.lb)
            Case Else
                _unitConverter = Nothing
        End Select
    End Sub


    Public Overrides Function ToString() As String
        ' An explicit header text wins. Otherwise a Blank column shows an empty header and every
        ' other field shows the generic ring data caption.
        If String.IsNullOrEmpty(_headerText) Then
            If ColumnValue = TableField.Blank Then
                Return String.Empty
            Else
                Return My.Resources.UI_Strings.str_Ring_Data
            End If
        Else
            Return _headerText
        End If
    End Function

    ''' <summary>
    ''' Builds one cell for a ring set. Counts and IDs are turned into text directly, while length
    ''' and weight go through convert and then formatColumnValue.
    ''' </summary>
    Public Function getValue(ringSet As RingSet, projectIsBaseUnits As Boolean) As String
        Dim value As String
        Dim vd As Double = Double.NaN

        Select Case ColumnValue
            Case TableField.Id
                value = ringSet.ID
            Case TableField.RingCount
                value = ringSet.RingEntities.Count.ToString()
            Case TableField.TotalLengthDrilled
                vd = convert(ringSet.LengthDrilled, projectIsBaseUnits)
                value = formatColumnValue(vd, projectIsBaseUnits)
            Case TableField.TotalChargeLength
                vd = convert(ringSet.TotalChargeLength, projectIsBaseUnits)
                value = formatColumnValue(vd, projectIsBaseUnits)
            Case TableField.TotalChargeWeight
                vd = convert(ringSet.MassOfExplosives, projectIsBaseUnits)
                value = formatColumnValue(vd, projectIsBaseUnits)
            Case TableField.BreakThroughCount
                value = ringSet.BreakthroughCount.ToString()
            Case TableField.PivotCount
                value = ringSet.PivotCount.ToString()
            Case TableField.ChargeCount
                value = ringSet.ChargeCount.ToString()
            Case TableField.PrimerCount
                value = ringSet.PrimerCount.ToString()
            Case TableField.DetonatorCount
                value = ringSet.DetonatorCount.ToString()
            Case TableField.HoleCount
                value = ringSet.HoleCount.ToString()
            Case TableField.SurveyedHoleCount
                value = ringSet.SurveyedHoleCount.ToString()
            Case TableField.CustomFormula
                Dim custRes = Me.getCustomFormulaResult(ringSet, projectIsBaseUnits)
                Dim custVal = 0.0
                ' A numeric formula result is formatted as a number. Anything else, such as the
                ' formula error text or a non-numeric NCalc result, is shown unchanged. TryParse
                ' follows the current culture.
                If Double.TryParse(custRes, custVal) Then
                    ' Passes True, not projectIsBaseUnits. The formula's length and mass
                    ' parameters already went through convert in populateFormulaParameters.
                    value = formatColumnValue(custVal, True)
                Else
                    value = custRes
                End If
            Case TableField.DrillID
                ' A ring set with no drill yields an empty cell instead of an exception.
                value = If(ringSet.Drill Is Nothing, String.Empty, ringSet.Drill.ID)
            Case TableField.ReferenceLineID
                value = ringSet.ReferenceLine.Id
            Case Else
                value = String.Empty
        End Select

        Return value
    End Function

    ''' <summary>
    ''' Returns the formula result as text for one ring set. It returns empty text when there is no
    ''' formula and the formatted error text when evaluation has failed, now or before.
    ''' </summary>
    Private Function getCustomFormulaResult(ringset As RingSet, projectIsBaseUnits As Boolean) As String
        If String.IsNullOrEmpty(CustomFormula) Then
            Return String.Empty
        End If

        ' A failure is sticky. Every later ring set gets the same error text until
        ' CustomFormula changes.
        If _customEvaluationFailed Then
            Return String.Format(My.Resources.UI_Strings.str_Formula_error, _failureMessage)
        End If

        ' Only the first call after a formula change builds the expression. Later ring sets reuse
        ' it and only refresh its parameters.
        If _expression Is Nothing Then
            createExpression(ringset, projectIsBaseUnits)
        End If

        Try
            ' Parameters are refilled on every call so the cached expression sees this ring set's
            ' figures. On the first call this repeats the fill that createExpression already did.
            populateFormulaParameters(_expression, ringset, projectIsBaseUnits)
            Return _expression.Evaluate.ToString
        Catch exp As ArgumentException
            ' Both catch branches record the failure the same way, so one bad ring set, or a
            ' formula NCalc cannot parse, turns every following cell into the same error.
            _customEvaluationFailed = True
            _failureMessage = exp.Message
            Return String.Format(My.Resources.UI_Strings.str_Formula_error, exp.Message)
        Catch ex As Exception
            _customEvaluationFailed = True
            _failureMessage = ex.Message

            Return String.Format(My.Resources.UI_Strings.str_Formula_error, ex.Message)
        End Try
    End Function

    Private Sub createExpression(ringSet As RingSet, projectIsBaseUnits As Boolean)
        _expression = New NCalc.Expression(CustomFormula)
        ' A freshly built expression starts with no failure recorded.
        _customEvaluationFailed = False
        populateFormulaParameters(_expression, ringSet, projectIsBaseUnits)
    End Sub

    ''' <summary>
    ''' These names are the only identifiers a formula can use. For example, "LengthDrilled /
    ''' HoleCount" divides converted metres or feet by the hole count. SurveyedHoleCount, DrillID
    ''' and ReferenceLineID are not available.
    ''' </summary>
    Private Sub populateFormulaParameters(expression As NCalc.Expression, ringSet As RingSet, projectIsBaseUnits As Boolean)
        With expression
            .Parameters!RingCount = ringSet.RingEntities.Count()
            .Parameters!LengthDrilled = convert(ringSet.LengthDrilled, projectIsBaseUnits)
            .Parameters!TotalChargeLength = convert(ringSet.TotalChargeLength, projectIsBaseUnits)
            .Parameters!MassOfExplosives = convert(ringSet.MassOfExplosives, projectIsBaseUnits)

            .Parameters!BreakthroughCount = ringSet.BreakthroughCount
            .Parameters!PivotCount = ringSet.PivotCount
            .Parameters!ChargeCount = ringSet.ChargeCount
            .Parameters!PrimerCount = ringSet.PrimerCount
            .Parameters!DetonatorCount = ringSet.DetonatorCount
            .Parameters!HoleCount = ringSet.HoleCount
        End With
    End Sub

    ''' <summary>
    ''' Builds the totals cell for a whole scenario. Count fields set value directly. Length and
    ''' weight fields only set vd and leave value as Nothing, so the check after the Select formats
    ''' them. Id, Blank, DrillID and ReferenceLineID fall to Case Else and give an empty total.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, projectIsBaseUnits As Boolean) As String
        Dim value As String
        Dim vd As Double = Double.NaN
        Select Case ColumnValue
            Case TableField.RingCount
                value = scenario.GetRingCount().ToString()
            Case TableField.TotalLengthDrilled
                vd = convert(scenario.CalculateLengthDrilled(), projectIsBaseUnits)
            Case TableField.TotalChargeLength
                vd = convert(scenario.CalculateTotalChargeLength(), projectIsBaseUnits)
            Case TableField.TotalChargeWeight
                vd = convert(scenario.CalculateMassOfExplosives(), projectIsBaseUnits)
            Case TableField.BreakThroughCount
                value = scenario.GetBreakthroughCount().ToString()
            Case TableField.PivotCount
                value = scenario.GetPivotCount().ToString()
            Case TableField.ChargeCount
                value = scenario.GetChargeCount().ToString()
            Case TableField.PrimerCount
                value = scenario.GetPrimerCount().ToString()
            Case TableField.DetonatorCount
                value = scenario.GetDetonatorCount().ToString()
            Case TableField.HoleCount
                value = scenario.GetHoleCount().ToString()
            Case TableField.SurveyedHoleCount
                value = scenario.GetSurveyedHoleCount.ToString()
            ' The total is the sum of each ring set's numeric formula result, and non-numeric
            ' results are skipped. For results "2.5", an error text and "1.5", the total is 4.
            ' Because failures are sticky, every ring set after a failed one is skipped as well,
            ' and with no numeric results the sum is 0.
            Case TableField.CustomFormula
                Dim custVals As New List(Of Double)()
                For Each ringSet As RingSet In scenario.RingSets
                    Dim custRes = Me.getCustomFormulaResult(ringSet, projectIsBaseUnits)
                    Dim custVal = 0.0
                    If Double.TryParse(custRes, custVal) Then
                        custVals.Add(custVal)
                    End If
                Next

                vd = custVals.Sum()
            Case Else
                value = String.Empty
        End Select

        ' Nothing here means a numeric branch stored its result in vd rather than in value.
        If value Is Nothing Then
            value = formatColumnValue(vd, projectIsBaseUnits)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Every column gets the basic properties. Length and weight columns add unit and rounding
    ''' properties, and the custom formula adds rounding plus the formula itself. All other fields
    ''' offer only the basic set.
    ''' </summary>
    Private Function determineProperties(col As TableField) As List(Of String)
        Dim properties = MyBase.GetBasicProperties()
        Select Case col
            Case TableField.TotalLengthDrilled, TableField.TotalChargeWeight, TableField.TotalChargeLength
                properties.AddRange(MyBase.GetUnitProperties())
                properties.AddRange(MyBase.GetRoundingProperties(False))
            Case TableField.CustomFormula
                properties.AddRange(MyBase.GetRoundingProperties(False))
                properties.Add(CUSTOM_FORMULA_PROPERTY_IDENTIFIER)
        End Select
        Return properties
    End Function

    Protected Function GetFilteredProperties(attributes As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
        Dim baseProps As System.ComponentModel.PropertyDescriptorCollection
        ' The True argument reads the class's real properties without calling back into this
        ' ICustomTypeDescriptor, which would otherwise recurse.
        baseProps = System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes, True)

        ' Creates a one-slot array and removes the empty slot, which yields an empty collection
        ' that can still be added to.
        Dim props = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        props.RemoveAt(0)

        '1. Determine which properties should be show at this time
        Dim avaliableProps = determineProperties(Me.ColumnValue)

        '2. Show only those properties
        For Each prop As PropertyDescriptor In baseProps
            ' Descriptors are matched by property name, so the strings from determineProperties
            ' must equal the property names exactly.
            If avaliableProps.Contains(prop.Name) Then
                props.Add(prop)
            End If
        Next
        Return props
    End Function

    ''' <summary>
    ''' These members delegate to TypeDescriptor with noCustomTypeDesc True, which gives the default
    ''' description and avoids looping back into this class. Only GetProperties adds behaviour.
    ''' </summary>
    Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        ' An empty attribute array puts no attribute filter on the properties, leaving only the
        ' field-based filtering.
        Return GetFilteredProperties(New System.Attribute(-1) {})
    End Function

    Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' All exposed properties belong to this instance, so the grid reads and writes them on Me.
    ''' </summary>
    Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

End Class
