' Describes one column of a per-slot hole table: which hole or slot field it shows, the text of
' each cell, and the per-slot total. Setting ColumnValue stores the field in Value and rebuilds
' _unitConverter. getValue and getTotal then read Value to choose a data source and pass numbers
' through convert and formatColumnValue. The class is also its own type descriptor, so a property
' grid sees only the properties that suit the chosen field. The nested editor makes each new item
' in a header list one of these columns.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase.Common.Core
Imports UUBase.Common.Math

Partial Public Class PerSlotHoleTableHeader
  Inherits TableHeader
  Implements ICustomTypeDescriptor

  ''' <summary>A column as the collection editor adds it.</summary>
  Public Sub New()
  End Sub

  ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
  Public Sub New(inputStream As IO.Stream)
    ' Reading is left to the base constructor; UpdateUnitConverter is private and runs only from
    ' the ColumnValue setter, so this constructor does not rebuild the converter.
    MyBase.New(inputStream)
  End Sub

#Region " Type Definitions "

  ''' <summary>
  ''' The Select Case blocks below compare Value with these integers, so renumbering a member
  ''' changes which field an existing Value selects.
  ''' </summary>
  <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
  Public Enum TableField
    <LocalizableDescription("str_Diameter1")> Diameter = 0
    <LocalizableDescription("str_per_slot_hole_table_x")> X = 1
    <LocalizableDescription("str_per_slot_hole_table_y")> Y = 2
    <LocalizableDescription("str_Length")> Length = 3
    <LocalizableDescription("str_Blank")> Blank = 4
    <LocalizableDescription("str_Sequence")> Sequence = 5
    <LocalizableDescription("str_Loaded")> Loaded = 6
    <LocalizableDescription("str_Collar3")> CollarX = 7
    <LocalizableDescription("str_Collar4")> CollarY = 8
    <LocalizableDescription("str_Collar5")> CollarZ = 9
    <LocalizableDescription("str_Rotation")> Rotation = 10
    <LocalizableDescription("str_ID1")> ID = 11
    <LocalizableDescription("str_Explosive_Weight")> ExplosiveWeight = 12
    <LocalizableDescription("str_Delay")> Delay = 13
    <LocalizableDescription("str_Length_Reamed")> LengthReamed = 14
    <LocalizableDescription("str_Rod_Count")> RodCount = 15
  End Enum

  ''' <summary>
  ''' Lets a designer edit a list of headers.
  ''' </summary>
  Public Class CollectionEditor
    Inherits System.ComponentModel.Design.CollectionEditor

    Public Sub New(type As Type)
      MyBase.New(type)
    End Sub

    ''' <summary>
    ''' With this as the only item type, every entry the editor adds is a PerSlotHoleTableHeader.
    ''' </summary>
    Protected Overrides Function CreateNewItemTypes() As Type()
      Return {GetType(PerSlotHoleTableHeader)}
    End Function
  End Class

#End Region

  ''' <summary>
  ''' Passed to OnPropertyChanged, so it has to match the ColumnValue property name for listeners
  ''' that compare names.
  ''' </summary>
  Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

  ''' <summary>
  ''' A typed view over the integer Value; the getter casts Value without checking it against the
  ''' enum members.
  ''' </summary>
  Public Property ColumnValue As TableField
    Get
      Return CType(Value, TableField)
    End Get
    Set(newValue As TableField)
      ' Assigning the field already held does nothing, so the converter is not rebuilt and no
      ' notification is raised.
      If Value <> newValue Then
        Value = newValue
        ' The converter is replaced before the notification, so a listener that reformats cells
        ' already sees the converter for the new field.
        UpdateUnitConverter()
        OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Picks a converter pair for the current field: Millimeters and Inches for diameter, Meters and
  ''' Feet for coordinates and lengths, Kilograms and Pounds for explosive weight, and Second with
  ''' Second for delay.
  ''' </summary>
  Private Sub UpdateUnitConverter()
    Select Case Value
      Case CInt(TableField.Diameter)
        _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeters, UUBase.Common.Math.Units.Length.Unit.Inches)

      Case CInt(TableField.X),
           CInt(TableField.Y),
           CInt(TableField.Length),
           CInt(TableField.CollarX),
           CInt(TableField.CollarY),
           CInt(TableField.CollarZ),
           CInt(TableField.LengthReamed)
        _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet)

      Case CInt(TableField.ExplosiveWeight)
        _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.Kilograms, UUBase.Common.Math.Units.Weight.unit.Pounds)

      Case CInt(TableField.Delay)
        _unitConverter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.unit.Second, UUBase.Common.Math.Units.Time.unit.Second)

      ' Sequence, Loaded, Rotation, ID, RodCount and Blank have no converter.
      Case Else
        _unitConverter = Nothing

    End Select
  End Sub

  ''' <summary>
  ''' Custom _headerText takes precedence. Without it, a Blank column has no caption and every other
  ''' field shares the slot-data caption.
  ''' </summary>
  Public Overrides Function ToString() As String
    If String.IsNullOrEmpty(_headerText) Then
      If Value = CInt(TableField.Blank) Then
        Return String.Empty
      End If
      Return My.Resources.UI_Strings.str_Slot_Data
    End If
    Return _headerText
  End Function

#Region " Per Hole Cell Value Generation "
  ''' <summary>
  ''' Builds the text of one cell. X, Y, diameter, sequence and loaded come from slotPatternHole;
  ''' length, collar, charges and ID come from hole; rod count uses the ring's drill.
  ''' </summary>
  Public Function getValue(hole As Hole, ring As RingEntity, angularConvention As UUBase.Common.Math.IAngleConverter, slotPatternHole As SlotPatternHole,
                           projectIsBaseUnits As Boolean,
                           Optional mappingIssue As String = "") As String

    ' For these six fields a non-empty mappingIssue replaces the cell text. Length, collar,
    ' weight, delay and the other fields still show computed values.
    If String.IsNullOrEmpty(mappingIssue) = False AndAlso {CInt(TableField.Diameter),
                                                           CInt(TableField.X),
                                                           CInt(TableField.Y),
                                                           CInt(TableField.Sequence),
                                                           CInt(TableField.Loaded),
                                                           CInt(TableField.LengthReamed)}.Contains(Value) Then
      Return mappingIssue
    End If

    Select Case Value
      Case CInt(TableField.X)
        Return formatColumnValue(convert(slotPatternHole.X, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.Y)
        Return formatColumnValue(convert(slotPatternHole.Y, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.Length)
        Return formatColumnValue(convert(hole.length, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.LengthReamed)
        Return formatColumnValue(convert(slotPatternHole.GetDrilledLength(hole), projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.Diameter)
        ' This we need to handle special.
        ' We have to convert from factor 2000 (base units) to the custom units.
        ' Then we have to assemble a string from the values
        Dim diams As New List(Of Double)
        ' Each radius becomes its own diameter. For example, a radius of 0.045 gives 90 before
        ' conversion, and formatColumnValues then assembles the list.
        For Each r In slotPatternHole.Radii
          Dim rr = CDbl(r)
          diams.Add(convert(2000.0 * rr, projectIsBaseUnits))
        Next
        Return formatColumnValues(diams, projectIsBaseUnits)

      Case CInt(TableField.ExplosiveWeight)
        ' A hole with no charges shows an empty cell rather than a zero weight.
        If hole.Charges.Count = 0 Then
          Return String.Empty
        End If
        Dim weight As Double = 0.0
        ' The cell shows the summed mass of all charges in the hole.
        For Each charge In hole.Charges
          weight += charge.mass
        Next
        Return formatColumnValue(convert(weight, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.CollarX)
        Return formatColumnValue(convert(hole.Collar.x, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.CollarY)
        Return formatColumnValue(convert(hole.Collar.y, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.CollarZ)
        Return formatColumnValue(convert(hole.Collar.z, projectIsBaseUnits), projectIsBaseUnits)

      Case CInt(TableField.Rotation)
        ' When an angle converter is supplied, it formats the angle with this column's rounding
        ' provider.
        If angularConvention IsNot Nothing Then

          Return angularConvention.Format(hole.CalculateRotationAngle(), False, GetRoundingProvider(), False)

        End If
        ' Without an angle converter, the raw angle is formatted. It is not passed through
        ' convert, and Rotation has no converter anyway.
        Return formatColumnValue(hole.CalculateRotationAngle(), projectIsBaseUnits)

      Case CInt(TableField.ID)
        ' The ID is returned as stored, with no formatting.
        Return hole.Id

      Case CInt(TableField.RodCount)
        ' Any missing link from hole to drill yields the String1147 resource instead of a number.
        If hole Is Nothing OrElse ring Is Nothing OrElse ring.RingSet Is Nothing OrElse ring.RingSet.Drill Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        ' The length is divided by the rod length, for example 12 / 3 = 4. A zero rod length gives
        ' Infinity, or NaN for 0 / 0, and the next check catches both.
        Dim rods As Double = hole.length / ring.RingSet.Drill.RodLength
        If Double.IsNaN(rods) OrElse Double.IsInfinity(rods) Then
          Return My.Resources.UI_Strings.String1147
        End If
        Return formatColumnValue(rods, projectIsBaseUnits)

      Case CInt(TableField.Sequence)
        ' Sequence numbers appear only for loaded holes.
        Return If(slotPatternHole.Loaded, slotPatternHole.Sequence.ToString(), String.Empty)

      Case CInt(TableField.Delay)
        If hole.Charges.Count = 0 Then
          Return String.Empty
        End If
        ' The start times are multiplied by 1000. The set drops duplicates, so two charges
        ' starting at 0.025 give a single 25.
        Dim startTimes As New HashSet(Of Double)
        For Each charge In hole.Charges
          startTimes.Add(charge.startTime() * 1000.0)
        Next
        If startTimes.Count = 0 Then
          Return String.Empty
        End If
        ' The distinct times are sorted ascending so the list reads in firing order.
        Dim sortedTimes = startTimes.ToList()
        sortedTimes.Sort()
        ' The delay uses its own rounding to the nearest 1.0 step instead of the column's rounding
        ' provider, and its values skip convert.
        Dim delayRounding = New Rounding(Rounding.RoundingOptions.Nearest, 1.0)
        Return formatColumnValues(sortedTimes, projectIsBaseUnits, delayRounding)

      Case CInt(TableField.Loaded)
        Return If(slotPatternHole.Loaded, My.Resources.UI_Strings.str_Yes, String.Empty)

      Case CInt(TableField.Blank)
        Return String.Empty

      Case Else
        Return String.Empty
    End Select

  End Function

#End Region

#Region " Per Slot Cell Total Generation "

  ''' <summary>
  ''' Builds the slot total. Only Length, LengthReamed, ExplosiveWeight and RodCount have totals;
  ''' every other field returns an empty string.
  ''' </summary>
  Public Function getTotal(slot As Slot, ring As RingEntity, slotPattern As SlotPattern, projectIsBaseUnits As Boolean) As String
    Dim totalValue As Double = Double.NaN

    Select Case Value
      Case CInt(TableField.Length)
        ' Length totals come from the slot's own calculations and are converted and formatted at
        ' the end of the method.
        totalValue = slot.CalculateLengthDrilled()

      Case CInt(TableField.LengthReamed)
        totalValue = slot.CalculateLengthDrilledReamed(slotPattern)

      Case CInt(TableField.ExplosiveWeight)
        totalValue = 0.0
        For Each hole In slot.Holes
          If hole.Charges.Count = 0 Then
            Continue For
          End If
          For Each charge In hole.Charges
            totalValue += charge.mass
          Next
        Next
        ' A zero sum, whether from no charges or only massless ones, shows an empty total.
        If totalValue = 0 Then
          Return String.Empty
        End If

      Case CInt(TableField.RodCount)
        ' RodCount returns from inside its branch and never reaches the convert step, because rod
        ' counts have no unit.
        If ring IsNot Nothing AndAlso ring.RingSet IsNot Nothing Then
          If ring.RingSet.Drill IsNot Nothing Then
            totalValue = 0.0
            For Each hole In slot.Holes
              If hole Is Nothing Then Continue For
              ' We do not want to display 1.3rods instead we display 2 rods
              If _totalMethod = TotalOptions.TotalRoundedValues Then
                totalValue += _roundingProvider.Round(hole.length / ring.RingSet.Drill.RodLength)
              Else
                totalValue += hole.length / ring.RingSet.Drill.RodLength
              End If
            Next
            ' A zero rod length makes the sum infinite or NaN, which shows as String1147.
            If Double.IsNaN(totalValue) OrElse Double.IsInfinity(totalValue) Then
              Return My.Resources.UI_Strings.String1147
            End If
            Return formatColumnValue(totalValue, projectIsBaseUnits)
          Else
            Return My.Resources.UI_Strings.String1147
          End If
        Else
          Return My.Resources.UI_Strings.String1147
        End If

      Case Else
        Return String.Empty

    End Select

    ' Only the Length, LengthReamed and ExplosiveWeight cases reach this point.
    totalValue = convert(totalValue, projectIsBaseUnits)

    Return formatColumnValue(totalValue, projectIsBaseUnits)
  End Function

#End Region

#Region " Property Filtering "

  ''' <summary>
  ''' Names the properties the grid shows for a field. Basic properties are always included.
  ''' Rotation and RodCount add rounding properties, with a different flag for RodCount, and
  ''' measured fields add unit properties as well. Delay adds only Sequence.
  ''' </summary>
  Private Function FilteredProperties(selection As TableField) As List(Of String)
    Dim result = GetBasicProperties()

    Select Case selection
      Case TableField.Rotation
        result.AddRange(GetRoundingProperties(False))

      Case TableField.Diameter,
           TableField.X,
           TableField.Y,
           TableField.Length,
           TableField.CollarX,
           TableField.CollarY,
           TableField.CollarZ,
           TableField.ExplosiveWeight,
           TableField.LengthReamed
        result.AddRange(GetRoundingProperties(False))
        result.AddRange(GetUnitProperties())

      Case TableField.Delay
        result.Add("Sequence")

      Case TableField.RodCount
        result.AddRange(GetRoundingProperties(True))
    End Select

    Return result
  End Function

  ''' <summary>
  ''' The final True argument makes TypeDescriptor skip this class's own ICustomTypeDescriptor,
  ''' which avoids recursing back into GetProperties.
  ''' </summary>
  Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
    Dim returnValue As PropertyDescriptorCollection

    returnValue = TypeDescriptor.GetProperties(Me, attributes, True)

    ' Filter the returnValue
    Dim filteredPDC = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
    filteredPDC.RemoveAt(0)

    ' Get list of needed properties
    Dim neededProperties = FilteredProperties(ColumnValue)

    ' The result keeps the order TypeDescriptor returns, not the order of the name list.
    For Each pd As PropertyDescriptor In returnValue
      If neededProperties.Contains(pd.Name) Then
        filteredPDC.Add(pd)
      End If
    Next

    Return filteredPDC
  End Function
#End Region

  ''' <summary>
  ''' This and the following descriptor members return the default reflection answers, with True
  ''' preventing recursion. Only the property lists are filtered.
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

  Public Function GetEvents(attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
    Return TypeDescriptor.GetEvents(Me, attributes, True)
  End Function

  ''' <summary>
  ''' Both GetProperties overloads go through the filter, so each time the grid queries them after
  ''' ColumnValue changes it sees the new field's properties.
  ''' </summary>
  Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
    Return GetFilteredProperties(New Attribute() {})
  End Function

  Public Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
    Return GetFilteredProperties(attributes)
  End Function

  ''' <summary>
  ''' Every property descriptor is owned by this header itself.
  ''' </summary>
  Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
    Return Me
  End Function

End Class
