' Holds the settings for one table column: header text and alignment, rounding, units and where
' the unit label goes, sequencing and starting-hole options, and visibility. Each setting raises
' PropertyChanged when its value changes. The format methods build display strings. They round
' doubles through the column's Rounding object or one passed in, write the N/A resource for NaN,
' and add the label from getCustomUnits when UnitPostfix is Values; getHeader adds it in
' parentheses when it is Header. The convert methods and NeedsConversion share one rule: values
' pass through unchanged for Metric, or for Project in a base-unit project, and otherwise go
' through the unit converter. writeToStream picks a format version for WriteVersion, and the
' stream constructor reads it back through ReadVersion, so both must visit the same fields in the
' same order and types.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.IO
Imports calmeZo.Aegis.Base
Imports UUBase
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports calmeZo.Utilities.Serialization
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' Table_Column contains the settings for each column of a table
''' </summary>
Public MustInherit Class TableHeader

   Implements INotifyPropertyChanged

#Region "Enums"

   'Totaling method selected by user for each column
   Public Enum TotalizationMethod
      None
      DoubleSum
      IntegerSum
   End Enum

   ''' <summary>
   ''' StartingHole is saved as its Int32 value from format version 3, so member order fixes Normal
   ''' as 0, Reverse as 1 and RotationAngle as 2; reordering or inserting members changes what
   ''' existing files load as.
   ''' </summary>
   <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
   Public Enum StartingHolePosition
      <LocalizableDescription("str_Normal")>
      Normal
      <LocalizableDescription("str_Reverse")>
      Reverse
      <LocalizableDescription("str_Rotation_Angle")>
      RotationAngle
   End Enum

   ''' <summary>
   ''' Saved as an Int32 from format version 5 on, so TotalRawValues is 0 and TotalRoundedValues is
   ''' 1; a file older than version 5 leaves a column at TotalRawValues, the default of the field.
   ''' </summary>
   Public Enum TotalOptions
      TotalRawValues
      TotalRoundedValues
   End Enum

#End Region

#Region "Primitives"

   Public Const PI_VISIBLE As String = "Visible"
   ''' <summary>
   ''' Starts True, and a file older than version 7 (including the version 6 format that
   ''' writeToStream uses for one release) leaves it True.
   ''' </summary>
   Private _Visible As Boolean = True

   Public Overridable Property Visible As Boolean
      Get
         Return _Visible
      End Get
      Set(ByVal value As Boolean)
         If _Visible <> value Then
            _Visible = value
            Me.OnPropertyChanged("Visible")
         End If
      End Set
   End Property

   ''' <summary>
   ''' Created in the constructor and replaced by ReadVersion. RoundingOptions and RoundTo read and
   ''' write through whatever instance is here at the time, so a Rounding taken earlier from
   ''' GetRoundingProvider no longer belongs to the column once a stream is read.
   ''' </summary>
   Protected Friend _roundingProvider As Rounding
   ''' <summary>
   ''' Only Alignment is used from these two objects. They are changed in place by the justification
   ''' setters and by ReadVersion. A change made directly through these Protected Friend fields
   ''' raises no PropertyChanged.
   ''' </summary>
   Protected Friend _headerFormat As Drawing.StringFormat
   Protected Friend _columnFormat As Drawing.StringFormat

   Public Const VALUE_PROPERTY_IDENTIFIER As String = "Value"
   ''' <summary>
   ''' Part of the version 1 block. The setter is Protected, so only this class and derived classes
   ''' change it; ReadVersion writes the field directly and raises no event.
   ''' </summary>
   Private _value As Integer
   Public Overridable Property Value As Integer
      Get
         Return _value
      End Get
      Protected Set(ByVal value As Integer)
         If _value <> value Then
            _value = value
            ' Raised directly rather than through OnPropertyChanged, so an override of
            ' OnPropertyChanged does not see this change; RoundingOptions, RoundTo, Units,
            ' HeaderText and Tag do the same.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
         End If
      End Set
   End Property

   Public Overridable Function GetRoundingProvider() As Rounding
      Return _roundingProvider
   End Function

   Public Const ROUNDING_OPTIONS_PROPERTY_IDENTIFIER As String = "RoundingOptions"
   <LocalizableDisplayName("str_Rounding_Options"),
   LocalizableDescription("str_How_numeric_values_will_be_rounded")>
   Public Property RoundingOptions As Rounding.RoundingOptions
      Get
         ' No backing field: the value lives in _roundingProvider and is saved as an Int32 with
         ' RoundTo right after it.
         Return _roundingProvider.RoundingOption
      End Get
      Set(ByVal value As Rounding.RoundingOptions)
         If _roundingProvider.RoundingOption <> value Then
            _roundingProvider.RoundingOption = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RoundingOptions"))
         End If
      End Set
   End Property


   Public Const ROUND_TO_PROPERTY_IDENTIFIER As String = "RoundTo"
   <LocalizableDisplayName("str_Rounding_To"),
   LocalizableDescription("str_How_many_decimal_places_to_round_the")>
   Public Property RoundTo As Double
      Get
         Return _roundingProvider.RoundTo
      End Get
      Set(ByVal value As Double)
         If _roundingProvider.RoundTo <> value Then
            _roundingProvider.RoundTo = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RoundTo"))
         End If
      End Set
   End Property

   ''' <summary>
   ''' While this is Nothing, getHeader and getCustomUnits add no unit label, the single-value
   ''' convert and ConvertToBase return NaN, and the list convert returns an empty list.
   ''' </summary>
   Protected _unitConverter As UnitConverter
   ''' <summary>
   ''' Used only by CurrencyFormatterHelper, which calls it for every non-NaN value, so it must be
   ''' set before that helper runs.
   ''' </summary>
   Protected _CurrencyFormatter As CurrencyFormatter

   Public Const UNITS_PROPERTY_IDENTIFIER As String = "Units"

   ''' <summary>
   ''' Together with the projectIsBaseUnits argument, this decides between BaseUnit and TargetUnit
   ''' and whether values are converted; it is saved as an Int32 in the version 1 block.
   ''' </summary>
   Private _Units As UnitType

   <LocalizableDisplayName("str_Units"),
   LocalizableDescription("str_The_units_to_display_the_column_value")>
   Public Property Units As UnitType
      Get
         Return _Units
      End Get
      Set(ByVal value As UnitType)
         If _Units <> value Then
            _Units = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Units"))
         End If
      End Set
   End Property

   Public Const HEADER_TEXT_PROPERTY_IDENTIFIER As String = "HeaderText"
   Protected _headerText As String
   <LocalizableDisplayName("str_Header_Text_Column_Title"),
   Editor(GetType(ComponentModel.Design.MultilineStringEditor), GetType(Drawing.Design.UITypeEditor)),
   LocalizableDescription("str_The_column_title_that_will_be")>
   Public Overridable Property HeaderText As String
      Get
         Return _headerText
      End Get
      Set(ByVal value As String)
         ' String.Equals tells Nothing apart from an empty string, so switching between them still
         ' counts as a change here, unlike the <> test used by Prefix.
         If String.Equals(_headerText, value) Then
            Exit Property
         End If

         _headerText = value
         RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeaderText"))
      End Set
   End Property

   Public Const HEADER_JUSTIFICATION_PROPERTY_IDENTIFIER As String = "HeaderJustification"
   <LocalizableDisplayName("str_Header_Justification"),
   LocalizableDescription("str_The_alignment_of_the_header_text")>
   Public Property HeaderJustification As Drawing.StringAlignment
      Get
         ' Reads the alignment stored in the shared StringFormat instead of a separate field, so
         ' the getter always matches what that format object holds.
         Return _headerFormat.Alignment
      End Get
      Set(ByVal value As Drawing.StringAlignment)
         If _headerFormat.Alignment <> value Then

            _headerFormat.Alignment = value
            Me.OnPropertyChanged("HeaderJustification")
         End If
      End Set
   End Property

   Public Const JUSTIFICATION_PROPERTY_IDENTIFIER As String = "Justification"
   <LocalizableDisplayName("str_Justification"),
   LocalizableDescription("str_The_alignment_of_the_data_within_the")>
   Public Property Justification As Drawing.StringAlignment
      Get
         Return _columnFormat.Alignment
      End Get
      Set(ByVal value As Drawing.StringAlignment)
         If _columnFormat.Alignment <> value Then

            _columnFormat.Alignment = value
            Me.OnPropertyChanged("Justification")
         End If
      End Set
   End Property


   Public Const MINIMUM_SIZE_PROPERTY_IDENTIFIER As String = "MinimumSize"
   ''' <summary>
   ''' Saved as a Single in the version 1 block; the setter accepts any value, including zero or
   ''' negative.
   ''' </summary>
   Protected _minimumSize As Single
   <LocalizableDisplayName("str_Minimum_Size"),
   LocalizableDescription("str_The_minimum_width_of_the_column")>
   Public Property MinimumSize As Single
      Get
         Return _minimumSize
      End Get
      Set(ByVal value As Single)
         If _minimumSize <> value Then
            _minimumSize = value
            Me.OnPropertyChanged("MinimumSize")
         End If
      End Set
   End Property

   Public Const UNIT_POSTFIX_PROPERTY_IDENTIFIER As String = "UnitPostfix"
   ''' <summary>
   ''' None puts the unit label nowhere, Header puts it in parentheses after the header text, and
   ''' Values appends it to each formatted value; CurrencyFormatterHelper also reads this to decide
   ''' whether to show the currency symbol.
   ''' </summary>
   Protected _unitPostfix As PostfixOptions
   <LocalizableDisplayName("str_Unit_Postfix"),
   LocalizableDescription("str_Control_where_units_are_placed")>
   Public Property UnitPostfix As PostfixOptions
      Get
         Return _unitPostfix
      End Get
      Set(ByVal value As PostfixOptions)
         If _unitPostfix <> value Then
            _unitPostfix = value
            Me.OnPropertyChanged("UnitPostfix")
         End If
      End Set
   End Property

   Public Const PREFIX_PROPERTY_IDENTIFIER As String = "Prefix"
   Protected _prefix As String
   <LocalizableDisplayName("str_Prefix"),
   LocalizableDescription("str_Set_prefix_string")>
   Public Property Prefix As String
      Get
         Return _prefix
      End Get
      Set(ByVal value As String)
         ' VB's <> on strings treats Nothing and an empty string as equal, so setting Nothing
         ' while the field is empty raises no event and keeps the empty string.
         ' formatColumnValueWithPrefix takes its prefix as an argument and does not read this
         ' property.
         If _prefix <> value Then
            _prefix = value
            Me.OnPropertyChanged("Prefix")
         End If
      End Set
   End Property

   Public Const TAG_PROPERTY_IDENTIFIER As String = "Tag"
   Protected _Tag As String
   <Browsable(False)>
   Public Property Tag As String
      Get
         Return _Tag
      End Get
      Set(ByVal value As String)
         If Not String.Equals(_Tag, value) Then
            _Tag = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Tag"))
         End If
      End Set
   End Property

   Protected _totalMethod As TotalOptions
   Public Const PI_TOTAL_METHOD As String = "TotalMethod"
   <LocalizableDisplayName("str_Total_Method")>
   Public Property TotalMethod As TotalOptions
      Get
         Return _totalMethod
      End Get
      Set(value As TotalOptions)
         ' Saved as an Int32 from version 5 on; GetRoundingProperties lists this property only
         ' when asked to with includeTotalMethod.
         If value <> _totalMethod Then
            _totalMethod = value
            Me.OnPropertyChanged("TotalMethod")
         End If
      End Set
   End Property

   Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

   ''' <summary>
   ''' With HeaderText "Depth", UnitPostfix Header and a converter set, the result is "Depth (" plus
   ''' the getCustomUnits label plus ")"; with any other postfix or no converter it is just "Depth".
   ''' </summary>
   Public Function getHeader(projectIsBaseUnits As Boolean) As String
      Return String.Format("{0}{1}", Me.HeaderText, If(Me._unitPostfix = TableHeader.PostfixOptions.Header And Me._unitConverter IsNot Nothing, String.Format(" ({0})", Me.getCustomUnits(projectIsBaseUnits)), String.Empty))
   End Function

   ''' <summary>
   ''' Each value goes through the single-double overload below and the results are joined by
   ''' ConvertToCsvList; the unit label is never added, whatever UnitPostfix says.
   ''' </summary>
   Public Function formatColumnValuesWithoutUnits(values As List(Of Double)) As String
      Dim l As New List(Of String)

      For Each val As Double In values
         l.Add(formatColumnValuesWithoutUnits(val))
      Next

      Return l.ConvertToCsvList
   End Function

   ''' <summary>
   ''' NaN becomes the N/A resource text; everything else is rounded by the column's own Rounding.
   ''' </summary>
   Public Function formatColumnValuesWithoutUnits(val As Double) As String
      If Not Double.IsNaN(val) Then
         Return Me._roundingProvider.RoundToString(val)
      End If

      Return My.Resources.UI_Strings.str_NA
   End Function

   ''' <summary>
   ''' Integers are written with ToString and no rounding, then joined the same way as the double
   ''' overload.
   ''' </summary>
   Public Function formatColumnValuesWithoutUnits(values As List(Of Integer)) As String
      Dim l As New List(Of String)

      For Each val As Integer In values
         l.Add(val.ToString())
      Next

      Return l.ConvertToCsvList()
   End Function

   ''' <summary>Create the actual value to be displayed</summary>
   Public Function formatColumnValues(values As List(Of Double), projectIsBaseUnits As Boolean, roundingProvider As Rounding) As String
      Dim l As New List(Of String)

      For Each val As Double In values
         l.Add(formatColumnValue(val, projectIsBaseUnits, roundingProvider))
      Next

      Return l.ConvertToCsvList
   End Function

   Public Function formatColumnValues(values As List(Of Double), projectIsBaseUnits As Boolean) As String
      Dim l As New List(Of String)

      For Each val As Double In values
         l.Add(formatColumnValue(val, projectIsBaseUnits))
      Next

      Return l.ConvertToCsvList
   End Function

   Public Function formatColumnValues(values As List(Of Integer), projectIsBaseUnits As Boolean) As String
      Dim l As New List(Of String)

      For Each val As Integer In values
         l.Add(formatColumnValue(val, projectIsBaseUnits))
      Next

      Return l.ConvertToCsvList
   End Function

   ''' <summary>
   ''' NaN still gets the unit label when UnitPostfix is Values, so the result is the N/A text
   ''' followed directly by the label.
   ''' </summary>
   Public Function formatColumnValue(val As Double, projectIsBaseUnits As Boolean) As String
      Dim val_string As String

      If Not Double.IsNaN(val) Then
         val_string = Me._roundingProvider.RoundToString(val)
      Else
         val_string = My.Resources.UI_Strings.str_NA
      End If

      ' The label is appended with no separator: if RoundToString gives "1.50" and the label is
      ' "m", the result is "1.50m".
      Return String.Format("{0}{1}", val_string, If(Me._unitPostfix = TableHeader.PostfixOptions.Values, getCustomUnits(projectIsBaseUnits), String.Empty))
   End Function

   Public Function formatColumnValue(val As Integer, projectIsBaseUnits As Boolean) As String
      Dim val_string As String = val.ToString()

      Return String.Format("{0}{1}", val_string, If(Me._unitPostfix = TableHeader.PostfixOptions.Values, getCustomUnits(projectIsBaseUnits), String.Empty))
   End Function

   ''' <summary>
   ''' The middle text sits between the rounded number and the unit label. There is no NaN test
   ''' here, so the value goes straight to RoundToString.
   ''' </summary>
   Public Function formatColumnValue(val As Double, middle_value As String, projectIsBaseUnits As Boolean) As String
      Return String.Format("{0}{1}{2}", Me._roundingProvider.RoundToString(val), middle_value, If(Me._unitPostfix = TableHeader.PostfixOptions.Values, getCustomUnits(projectIsBaseUnits), String.Empty))
   End Function

   ''' <summary>
   ''' A Nothing provider gives N/A with no unit label, whereas NaN with a provider gives N/A plus
   ''' the label when UnitPostfix is Values.
   ''' </summary>
   Public Function formatColumnValue(val As Double, projectIsBaseUnits As Boolean, roundingProvider As Rounding) As String
      If roundingProvider IsNot Nothing Then
         Dim val_string As String

         If Not Double.IsNaN(val) Then
            val_string = roundingProvider.RoundToString(val)
         Else
            val_string = My.Resources.UI_Strings.str_NA
         End If

         Return String.Format("{0}{1}", val_string, If(Me._unitPostfix = TableHeader.PostfixOptions.Values, getCustomUnits(projectIsBaseUnits), String.Empty))
      Else
         Return My.Resources.UI_Strings.str_NA
      End If
   End Function

   Public Function formatColumnValueWithPrefix(val As Double, prefix As String, project_is_base_units As Boolean, rounding_provider As Rounding) As String
      ' The prefix goes in front of whatever formatColumnValue returns, including the N/A text.
      Return String.Format("{0}{1}", prefix, Me.formatColumnValue(val, project_is_base_units, rounding_provider))
   End Function

   ''' <summary>
   ''' These three Overridable hooks take the raw value, its data source and the unit system; as
   ''' written here the formatted value is Nothing, while sorting and filtering get the value back
   ''' unchanged.
   ''' </summary>
   Public Overridable Function GetFormattedValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As String
      Return Nothing
   End Function

   Public Overridable Function GetValueForSorting(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
      Return value
   End Function

   Public Overridable Function GetValueForFiltering(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
      Return value
   End Function

#End Region

#Region "Methods"

   ''' <summary>
   ''' Example: with Units Project and projectIsBaseUnits True the label is BaseUnit, and with
   ''' projectIsBaseUnits False it is TargetUnit; Units Metric always gives BaseUnit, and any other
   ''' Units gives TargetUnit.
   ''' </summary>
   Private Function getCustomUnits(projectIsBaseUnits As Boolean) As String
      If Me._unitConverter Is Nothing Then
         Return String.Empty
      ElseIf Me._Units = UnitType.Metric OrElse (Me._Units = UnitType.Project AndAlso projectIsBaseUnits) Then
         Return Me._unitConverter.BaseUnit
      Else
         Return Me._unitConverter.TargetUnit
      End If
   End Function

   ''' <summary>
   ''' This is the opposite of the pass-through test in convert, so it is True exactly when convert
   ''' would call ConvertFromBase: Metric gives False, Project gives Not projectIsBaseUnits, and any
   ''' other Units gives True. It does not look at _unitConverter.
   ''' </summary>
   Public Function NeedsConversion(projectIsBaseUnits As Boolean) As Boolean
      Return _Units <> UnitType.Metric AndAlso (_Units <> UnitType.Project OrElse Not projectIsBaseUnits)
   End Function

   ''' <summary>
   ''' The converter check comes first, so with no converter even a Metric column returns NaN
   ''' instead of the value.
   ''' </summary>
   Public Overridable Function convert(value As Double, projectIsBaseUnits As Boolean) As Double
      If _unitConverter Is Nothing Then
         Return Double.NaN
      ElseIf _Units = UnitType.Metric OrElse (_Units = UnitType.Project AndAlso projectIsBaseUnits) Then
         Return value
      Else
         Return _unitConverter.ConvertFromBase(value)
      End If
   End Function

   ''' <summary>
   ''' The reverse of convert, using the same test. Here projectIsMetric plays the part that
   ''' projectIsBaseUnits plays elsewhere, and with no converter the result is NaN.
   ''' </summary>
   Public Overridable Function ConvertToBase(value As Double, projectIsMetric as Boolean) as Double
      If _unitConverter Is Nothing Then
         Return Double.NaN
      ElseIf _Units = UnitType.Metric OrElse (_Units = UnitType.Project AndAlso projectIsMetric) Then
         Return value
      Else
         Return _unitConverter.ConvertToBase(value)
      End If
   End Function

   ''' <summary>
   ''' With no converter the result is an empty list, whatever the input length. When no conversion
   ''' is needed, the same list object passed in is returned, so changing the result changes the
   ''' caller's list. Otherwise each value goes through the single-value convert into a new list.
   ''' </summary>
   Public Function convert(values As List(Of Double), projectIsBaseUnits As Boolean) As List(Of Double)
      If _unitConverter Is Nothing Then
         Return New List(Of Double)
      ElseIf _Units = UnitType.Metric OrElse (_Units = UnitType.Project AndAlso projectIsBaseUnits) Then
         Return values
      Else
         Dim l As New List(Of Double)

         For Each value As Double In values
            l.Add(convert(value, projectIsBaseUnits))
         Next

         Return l
      End If
   End Function

   ''' <summary>
   ''' Uses the converter passed in and never reads _unitConverter, so it works while that field is
   ''' Nothing; a Nothing argument fails only when conversion is actually needed.
   ''' </summary>
   Public Function convert(value As Double, unit_converter As UnitConverter, projectIsBaseUnits As Boolean) As Double
      If _Units = UnitType.Metric OrElse (_Units = UnitType.Project AndAlso projectIsBaseUnits) Then
         Return value
      Else
         Return unit_converter.ConvertFromBase(value)
      End If
   End Function

   Public Overrides Function ToString() As String
      ' Every column returns the same resource text, whatever its HeaderText.
      Return My.Resources.UI_Strings.str_Table_Header
   End Function

   ''' <summary>
   ''' The properties that use this method let a derived class override it to act on their changes.
   ''' </summary>
   Protected Overridable Sub OnPropertyChanged(propertyName As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
   End Sub

#End Region

#Region "Sequencing"

   ''' <summary>
   ''' Saved in the version 4 block right after Alphabetical, and read back in that order.
   ''' </summary>
   Private _reverse_sequence As Boolean
   <LocalizableDisplayName("str_Reverse_Sequence"),
   LocalizableDescription("str_Whether_to_reverse_the_order_of_the")>
   Public Property ReverseSequence As Boolean
      Get
         Return _reverse_sequence
      End Get
      Set(value As Boolean)
         If value <> _reverse_sequence Then
            _reverse_sequence = value
            Me.OnPropertyChanged("ReverseSequence")
         End If
      End Set
   End Property

   Public Const PI_REVERSE_SEQUENCE As String = "ReverseSequence"

   Private _alphabetical As Boolean
   <LocalizableDisplayName("str_Alphabetical_Sequence"),
   LocalizableDescription("str_Whether_to_display_the_index_value_as")>
   Public Property Alphabetical As Boolean
      Get
         Return _alphabetical
      End Get
      Set(value As Boolean)
         If value <> _alphabetical Then
            _alphabetical = value
            Me.OnPropertyChanged("Alphabetical")
         End If
      End Set
   End Property
   Public Const PI_ALPHABETICAL As String = "Alphabetical"

#End Region

#Region "Holes"

   ''' <summary>
   ''' Saved as an Int32 in the version 3 block, just before the rotation angle.
   ''' </summary>
   Protected _startingHole As StartingHolePosition
   <LocalizableDisplayName("str_Start_Hole"),
   LocalizableDescription("str_Calculated_value_depends_on_starting")>
   Public Property StartingHole As StartingHolePosition
      Get
         Return _startingHole
      End Get
      Set(value As StartingHolePosition)
         If _startingHole <> value Then
            _startingHole = value
            Me.OnPropertyChanged("StartingHole")
         End If
      End Set
   End Property

   Public Const PI_STARTING_HOLE As String = "StartingHole"

   Protected _startingRotatinAngle As Double
   <LocalizableDisplayName("str_Start_Hole_Angle_Degrees"),
   LocalizableDescription("str_Desired_starting_angle_using_current")>
   Public Property StartingRotationAngle As Double
      Get
         Return _startingRotatinAngle
      End Get
      Set(value As Double)
         ' A new value that DoubleHelper.DoubleEquals treats as equal within 0.0001 of the current
         ' one is ignored, so the field keeps its old value and no event is raised.
         If Not DoubleHelper.DoubleEquals(_startingRotatinAngle, value, 0.0001) Then
            _startingRotatinAngle = value
            Me.OnPropertyChanged("StartingRotationAngle")
         End If
      End Set
   End Property

   Public Const PI_STARTING_ROTATION_ANGLE As String = "StartingRotationAngle"

#End Region

#Region "Reading Table Header from File"

   ''' <summary>
   ''' A column with the defaults: values rounded to the nearest hundredth, header and values
   ''' centred, no unit postfix, visible.
   ''' </summary>
   Protected Sub New()
      _roundingProvider = New Rounding(Rounding.RoundingOptions.RoundToNearest, 0.01)
      _headerFormat = New Drawing.StringFormat() With {.Alignment = Drawing.StringAlignment.Center}
      _columnFormat = New Drawing.StringFormat() With {.Alignment = Drawing.StringAlignment.Center}
      _headerText = String.Empty
      _Tag = String.Empty
      _prefix = String.Empty
   End Sub

   ''' <summary>A column read back from the stream, as WriteVersion wrote it.</summary>
   Protected Sub New(inputStream As Stream)
      ' Runs the default constructor first, because ReadVersion sets Alignment on _headerFormat
      ' and _columnFormat, which only exist after it. It also gives the defaults that any field
      ' missing from an older file keeps.
      Me.New()
      ReadVersion(inputStream)
   End Sub

   ''' <summary>
   ''' Reads the version number, then each block up to that version, in the order WriteVersion
   ''' writes them. The reader is not disposed, so the stream stays open for the next column.
   ''' </summary>
   Protected Function ReadVersion(inputStream As Stream) As Integer
      Dim stream As New BinaryReader(inputStream)
      ' The version is read first and decides which blocks follow; a version above 7 reads the
      ' same seven blocks as version 7.
      Dim version As Integer = stream.ReadInt32()

      ' Each block is read only when the stored version reaches it. For example, a version 3 file
      ' fills blocks 1 to 3, while Alphabetical and ReverseSequence stay False, TotalMethod stays
      ' TotalRawValues, Prefix stays empty and Visible stays True. A version of zero or below
      ' reads nothing more.
      If version >= 1 Then
         ' The field order and the Int32, Double, String, Single and Boolean reads must match
         ' WriteVersion exactly. One read out of place shifts every later field in this column and
         ' in any column that follows it in the stream.
         Me._roundingProvider = New Rounding(CType(stream.ReadInt32(), Rounding.RoundingOptions), stream.ReadDouble())
         Me._Units = CType(stream.ReadInt32(), UnitType)
         Me._headerText = stream.ReadString()
         Me._headerFormat.Alignment = CType(stream.ReadInt32(), Drawing.StringAlignment)
         Me._columnFormat.Alignment = CType(stream.ReadInt32(), Drawing.StringAlignment)
         Me._minimumSize = stream.ReadSingle()
         Me._unitPostfix = CType(stream.ReadInt32(), PostfixOptions)
         Me._value = stream.ReadInt32()
      End If

      If version >= 2 Then
         Me._Tag = stream.ReadString()
      End If

      If version >= 3 Then
         Me._startingHole = CType(stream.ReadInt32(), StartingHolePosition)
         Me._startingRotatinAngle = stream.ReadDouble()
      End If

      If version >= 4 Then
         Me._alphabetical = stream.ReadBoolean()
         Me._reverse_sequence = stream.ReadBoolean()
      End If

      If version >= 5 Then
         Me._totalMethod = CType(stream.ReadInt32(), TotalOptions)
      End If

      If version >= 6 Then
         Me._prefix = stream.ReadString()
      End If

      If version >= 7 Then
         Me._Visible = stream.ReadBoolean()
      End If

      Return version
   End Function
#End Region

#Region "Writing Table Header to File"

   ''' <summary>
   ''' Raising this also needs a new If block in both WriteVersion and ReadVersion, in the same
   ''' position and with matching types.
   ''' </summary>
   Private Const CURRENT_VERSION As Integer = 7

   Protected Sub WriteVersion(version As Integer, outputStream As Stream, saveAsReleaseVersion As Version)
      ' The writer is never disposed, so the stream stays open for whatever is written after this
      ' column.
      Dim stream As BinaryWriter

      'Save all versions using same binary writer
      stream = New BinaryWriter(outputStream)

      ' The enums declared in this class are Integer-backed, so Write stores each of them as four
      ' bytes, which matches the ReadInt32 calls in ReadVersion.
      stream.Write(version)
      stream.Flush()

      If version >= 1 Then
         stream.Write(Me._roundingProvider.RoundingOption)
         stream.Write(Me._roundingProvider.RoundTo)
         stream.Write(Me._Units)
         ' BinaryWriter.Write(String) writes a length prefix that ReadString reads back, and it
         ' throws on Nothing, so _headerText, _Tag and _prefix must be strings when saving; the
         ' constructor starts all three as empty.
         stream.Write(Me._headerText)
         stream.Write(Me._headerFormat.Alignment)
         stream.Write(Me._columnFormat.Alignment)
         stream.Write(Me._minimumSize)
         stream.Write(Me._unitPostfix)
         stream.Write(Me._value)
      End If

      If version >= 2 Then
         stream.Write(Me._Tag)
      End If

      If version >= 3 Then
         stream.Write(Me._startingHole)
         stream.Write(Me._startingRotatinAngle)
      End If

      If version >= 4 Then
         stream.Write(Me._alphabetical)
         stream.Write(Me._reverse_sequence)
      End If

      If version >= 5 Then
         stream.Write(Me._totalMethod)
      End If

      If version >= 6 Then
         stream.Write(Me._prefix)
      End If

      If version >= 7 Then
         stream.Write(Me._Visible)
      End If
   End Sub
#End Region

   Public Overridable Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Version)
      ' This one release gets format version 6, which leaves out Visible, so a column saved this
      ' way loads with Visible True.
      If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2023_1 Then
         WriteVersion(6, outputStream, saveAsReleaseVersion)
         Exit Sub
      End If

      ' Releases below this threshold throw; every other release gets CURRENT_VERSION.
      If saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
         Throw New VersionToWriteNotSupportedException(Me)
      Else
         WriteVersion(CURRENT_VERSION, outputStream, saveAsReleaseVersion)
      End If
   End Sub

   ''' <summary>
   ''' NaN gives the N/A text. Other values are rounded by the column's Rounding first, then
   ''' formatted without the currency symbol when UnitPostfix is Header or None, and with it when
   ''' UnitPostfix is Values.
   ''' </summary>
   Protected Function CurrencyFormatterHelper(value As Double) As String
      If Double.IsNaN(value) Then
         Return My.Resources.UI_Strings.str_NA
      Else
         Dim val As Double

         val = Me._roundingProvider.Round(value)

         If Me._unitPostfix = PostfixOptions.Header OrElse Me._unitPostfix = PostfixOptions.None Then
            Return Me._CurrencyFormatter.FormatWithoutSymbol(val)
         Else
            Return Me._CurrencyFormatter.Format(val)
         End If
      End If
   End Function

   ''' <summary>
   ''' Overridable so a derived column can name a different value property; GetBasicProperties puts
   ''' whatever this returns first in its list.
   ''' </summary>
   Protected Overridable Function GetColumnValuePropertyIdentifier() As String
      Return VALUE_PROPERTY_IDENTIFIER
   End Function

   ''' <summary>
   ''' Each of these lists holds the identifier constants declared next to the properties, and each
   ''' constant is the same string the property raises in PropertyChanged.
   ''' </summary>
   Protected Function GetUnitProperties() As List(Of String)
      Return New List(Of String) From {UNIT_POSTFIX_PROPERTY_IDENTIFIER, UNITS_PROPERTY_IDENTIFIER}
   End Function

   Protected Overridable Function GetBasicProperties() As List(Of String)
      Return New List(Of String) From {GetColumnValuePropertyIdentifier(), HEADER_TEXT_PROPERTY_IDENTIFIER, HEADER_JUSTIFICATION_PROPERTY_IDENTIFIER, JUSTIFICATION_PROPERTY_IDENTIFIER, MINIMUM_SIZE_PROPERTY_IDENTIFIER, PI_VISIBLE}
   End Function

   ''' <summary>
   ''' With includeTotalMethod True, the list is RoundingOptions, RoundTo and TotalMethod; without
   ''' it, only the first two.
   ''' </summary>
   Protected Function GetRoundingProperties(Optional includeTotalMethod As Boolean = False) As List(Of String)
      If includeTotalMethod Then
         Return New List(Of String) From {ROUNDING_OPTIONS_PROPERTY_IDENTIFIER, ROUND_TO_PROPERTY_IDENTIFIER, PI_TOTAL_METHOD}
      Else
         Return New List(Of String) From {ROUNDING_OPTIONS_PROPERTY_IDENTIFIER, ROUND_TO_PROPERTY_IDENTIFIER}
      End If
   End Function

   Protected Function GetStartProperties() As List(Of String)
      Return New List(Of String) From {PI_STARTING_HOLE, PI_STARTING_ROTATION_ANGLE}
   End Function

   Protected Function GetSequencingProperties() As List(Of String)
      Return New List(Of String) From {PI_ALPHABETICAL, PI_REVERSE_SEQUENCE}
   End Function

   ''' <summary>
   ''' The explicit values 0, 1 and 2 are what the version 1 block stores for UnitPostfix, so they
   ''' must stay fixed.
   ''' </summary>
   Public Enum PostfixOptions As Integer
      None = 0
      Header = 1
      Values = 2
   End Enum

   ''' <summary>
   ''' Maps enum values to and from the text of their ComponentModel.DescriptionAttribute, falling
   ''' back to the member name when there is none.
   ''' </summary>
   Public Class EnumDescriptionTypeConverter
      Inherits EnumConverter

      Public Sub New(type As Type)
         MyBase.New(type)
      End Sub

      Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
         ' Accepts strings, plus any source type the converter registered for System.Enum accepts.
         Return sourceType Is GetType(String) OrElse TypeDescriptor.GetConverter(GetType([Enum])).CanConvertFrom(context, sourceType)
      End Function

      Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
         If TypeOf value Is [String] Then
            ' A string comes back as the enum value whose description or name matches it, or as
            ' the same string when nothing matches.
            Return GetEnumValue([EnumType], CStr(value))
         End If

         If TypeOf value Is [Enum] Then
            ' An enum value passed in comes back as its description string, not as an enum value.
            Return GetEnumDescription(CType(value, [Enum]))
         End If

         Return MyBase.ConvertFrom(context, culture, value)
      End Function

      Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
         If destinationType Is GetType([String]) AndAlso TypeOf value Is [Enum] Then
            Return GetEnumDescription(CType(value, [Enum]))
         End If

         ' A string naming a member is turned into that member's description, so a name and its
         ' description both display the same way.
         If destinationType Is GetType([String]) AndAlso TypeOf value Is [String] Then
            Return GetEnumDescription(Me.EnumType, CType(value, String))
         End If

         Return MyBase.ConvertTo(context, culture, value, destinationType)

      End Function

      Public Shared Function GetEnumDescription(ByVal value As [Enum]) As String
         Dim field As Reflection.FieldInfo = value.GetType().GetField(value.ToString())
         Dim descriptions As ComponentModel.DescriptionAttribute() = CType(field.GetCustomAttributes(GetType(ComponentModel.DescriptionAttribute), False), ComponentModel.DescriptionAttribute())
         ' A member with no DescriptionAttribute gives its own name, so the result is never empty
         ' for a defined member.
         Return If(descriptions.Length > 0, descriptions(0).Description, value.ToString())
      End Function

      Public Shared Function GetEnumDescription(ByVal value As Type, ByVal name As String) As String
         Dim field As Reflection.FieldInfo = value.GetField(name)
         Dim descriptions As ComponentModel.DescriptionAttribute() = CType(field.GetCustomAttributes(GetType(ComponentModel.DescriptionAttribute), False), ComponentModel.DescriptionAttribute())
         Return If(descriptions.Length > 0, descriptions(0).Description, name)
      End Function

      ''' <summary>
      ''' Scans the public fields of the enum type in order and returns the first one whose
      ''' description or name equals the text; enum members are static fields, so the argument
      ''' passed to GetValue is ignored. Within each field the description is checked before the
      ''' name.
      ''' </summary>
      Public Shared Function GetEnumValue(ByVal value As Type, ByVal description As String) As Object
         Dim fields As Reflection.FieldInfo() = value.GetFields()

         For Each f As Reflection.FieldInfo In fields
            Dim descriptions As ComponentModel.DescriptionAttribute() = CType(f.GetCustomAttributes(GetType(ComponentModel.DescriptionAttribute), False), ComponentModel.DescriptionAttribute())

            If descriptions.Length > 0 AndAlso descriptions(0).Description = description Then
               Return f.GetValue(f.Name)
            ElseIf f.Name = description Then
               Return f.GetValue(f.Name)
            End If
         Next

         ' With no match the input string is returned as is, so callers may get a String rather
         ' than a value of the enum type.
         Return description
      End Function
   End Class

End Class
