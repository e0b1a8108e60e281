Imports System.ComponentModel
Imports UUBase

Public Class ScenarioBlastsCostsTableHeader
  Inherits TableHeader
  Implements ICustomTypeDescriptor

#Region " ======================== CollectionEditor ================================================================================ "

  ''' <summary>
  ''' Limits the items the designer's collection editor can add to this header type.
  ''' </summary>
  Public Class CollectionEditor
    Inherits System.ComponentModel.Design.CollectionEditor
    Sub New(type As Type)
      MyBase.New(type)
    End Sub

    Protected Overrides Function CreateNewItemTypes() As Type()
      Return New Type() {GetType(ScenarioBlastsCostsTableHeader)}
    End Function

  End Class

#End Region


  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(inputStream As IO.Stream)
    MyBase.New(inputStream)
  End Sub
  <LocalizableDisplayName("str_Column_Value")>
  <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
  Public Property ColumnValue As TableField
    Get
      Return CType(Me.Value, TableField)
    End Get
    Set(value As TableField)
      ' Assigning the same field again keeps the unit placement and raises no change notice.
      If Me.Value <> value Then
        Me.Value = value
        ' Any real change of column resets the unit placement to the header, which overwrites a
        ' Values choice the user made for the previous field.
        Me.UnitPostfix = PostfixOptions.Header
        Me.OnPropertyChanged("ColumnValue")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Must stay equal to the literal passed to OnPropertyChanged in the ColumnValue setter and to
  ''' the property name.
  ''' </summary>
  Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"

  Public Overrides Function ToString() As String
    ' Custom header text always wins. Otherwise a Blank column has no caption, and every other
    ' field shows its own caption.
    If Not String.IsNullOrEmpty(_headerText) Then
      Return _headerText
    Else
      If Value = TableField.Blank Then
        Return String.Empty
      End If
      Return GetScenarioCostItemFromEnum(ColumnValue)
    End If
  End Function

  ''' <summary>
  ''' Returns the appropriate cost item value from the passed in CostItem Object based on the current setting for this headerInstance
  ''' </summary>
  ''' <param name="costItem"></param>
  ''' <returns></returns>
  Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String


    Select Case Value
      Case TableField.CostObjectName
        Return costItem.CostModelRuleName
      Case TableField.CostObjectQuantity
        Dim temp = _roundingProvider.Round(costItem.Quantity)
        ' "n" uses the current culture's separators and default decimal count. With two digits,
        ' 1234.5 becomes "1,234.50" in en-US. The unit follows the number only when units go with
        ' the values.
        Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", temp.ToString("n"), costItem.CostModelRuleUnits), temp.ToString("n"))
      Case TableField.CostObjectUnitCost
        Dim temp = _roundingProvider.Round(costItem.CostModelRuleCost)
        ' Rounding happens before the fixed two-decimal format, so a value rounded to fewer places
        ' is padded. For example, 12 becomes "12.00".
        Dim item1 = temp.ToString("n2")
        Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", item1, currency_symbol), item1)
      Case TableField.CostObjectUnit
        Return costItem.CostModelRuleUnits
      Case TableField.CostObjectGroup
        Return costItem.CostModelRuleGroup
      Case TableField.CostObjectTotal
        Dim temp = _roundingProvider.Round(costItem.TotalCostOfItem)
        Dim item = temp.ToString("n2")
        Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", item, currency_symbol), item)

      ' Location fields are returned as they are, without rounding or units.
      Case TableField.Ringset
        Return costItem.RingSetId
      Case TableField.Ring
        Return costItem.RingId
      Case TableField.Blast
        Return costItem.BlastId
      Case TableField.Charge
        Return costItem.ChargeId
      Case TableField.Hole
        Return costItem.HoleId
      Case TableField.Slot
        Return costItem.SlotId
      Case TableField.PrimingPoint
        Return costItem.PrimingPointId


      ' Blank and any field without a case give an empty cell.
      Case Else
        Return String.Empty
    End Select

  End Function

  Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
    ' Only a total column gets a footer value; every other column gets an empty cell.
    If Value = TableField.CostObjectTotal Then
      ' Sums the unrounded item totals and rounds once, so the footer can differ from adding the
      ' shown rows. For example, three rows of 0.334 each show 0.33 under "n2" if the rounding
      ' leaves them unchanged, but the footer shows 1.00. An empty list gives 0, and a list of
      ' Nothing throws.
      Dim Temp = data.Sum(Function(s) s.TotalCostOfItem)
      Dim Item = _roundingProvider.Round(Temp).ToString("n2")
      Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", Item, currentySymbol), Item)
    Else
      Return String.Empty
    End If
  End Function

  ''' <summary>
  ''' Gives the caption for a single field. Blank and unknown values give an empty string.
  ''' </summary>
  Public Overloads Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
    Select Case val
      Case TableField.Blank
        Return String.Empty
      Case TableField.CostObjectName
        Return My.Resources.UI_Strings.str_Name1
      Case TableField.CostObjectQuantity
        Return My.Resources.UI_Strings.str_Quantity
      Case TableField.CostObjectUnitCost
        Return My.Resources.UI_Strings.str_Cost1
      Case TableField.CostObjectUnit
        Return My.Resources.UI_Strings.str_Cost_Unit
      Case TableField.CostObjectGroup
        Return My.Resources.UI_Strings.str_Group
      Case TableField.CostObjectTotal
        Return My.Resources.UI_Strings.str_Cost_Total


      Case TableField.Ringset
        Return My.Resources.UI_Strings.str_Ringset
      Case TableField.Ring
        Return My.Resources.UI_Strings.str_Ring
      Case TableField.Slot
        Return My.Resources.UI_Strings.str_Slot
      Case TableField.Hole
        Return My.Resources.UI_Strings.str_Hole
      Case TableField.Charge
        Return My.Resources.UI_Strings.str_Charge4
      Case TableField.PrimingPoint
        Return My.Resources.UI_Strings.str_Primer
      Case TableField.Blast
        Return My.Resources.UI_Strings.str_Blast

      Case Else
        Return String.Empty
    End Select
  End Function

#Region "#####------ TypeDescriptor & ICustomTypeDescriptor Interface Implementation ------######"

  ''' <summary>
  ''' Builds the list of property names the grid may show from the basic, rounding, unit, sequencing
  ''' and start groups.
  ''' </summary>
  Private Function GetProperties(field As TableField) As List(Of String)
    Dim properties As List(Of String) = GetBasicProperties()
    properties.AddRange(GetRoundingProperties(False))
    properties.AddRange(GetUnitProperties())
    properties.AddRange(GetSequencingProperties())
    properties.AddRange(GetStartProperties())
    Return properties
  End Function

  'build different property set dependent on data type selected
  Protected Function GetFilteredProperties(attributes() As System.Attribute) As PropertyDescriptorCollection
    Dim props As List(Of String)

    ' Passing True reads the class's own properties without coming back through this
    ' ICustomTypeDescriptor, which would otherwise call GetFilteredProperties again and recurse
    ' without end.
    Dim baseProps = System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes, True)
    ' Start from a one-slot array and remove that slot to get an empty collection that still
    ' accepts Add; the shared empty collection is read-only.
    Dim values1 As PropertyDescriptorCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
    values1.RemoveAt(0)
    props = GetProperties(ColumnValue)
    For Each prop As PropertyDescriptor In baseProps
      ' Matching is by property name, so a property whose name is in none of the lists is hidden
      ' from the grid, and renaming a property hides it unless the list is renamed too.
      If props.Contains(prop.Name) Then
        values1.Add(prop)
      End If
    Next
    Return values1
  End Function

  ''' <summary>
  ''' Returns the attributes for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>AttributeCollection the attributes for this type descriptor</returns>
  ''' <remarks></remarks>
  Public Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
    Return System.ComponentModel.TypeDescriptor.GetAttributes(Me, True)
  End Function

  ''' <summary>
  ''' Returns the class name for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>String the class name</returns>
  ''' <remarks></remarks>
  Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
    Return System.ComponentModel.TypeDescriptor.GetClassName(Me, True)
  End Function

  ''' <summary>
  ''' Returns the component name for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>String the component name</returns>
  ''' <remarks></remarks>
  Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
    Return System.ComponentModel.TypeDescriptor.GetComponentName(Me, True)
  End Function

  ''' <summary>
  ''' Returns the converter for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>TypeConverter the converter</returns>
  ''' <remarks></remarks>
  Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
    Return System.ComponentModel.TypeDescriptor.GetConverter(Me, True)
  End Function

  ''' <summary>
  ''' Returns the default event for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>EventDescriptor the default event</returns>
  ''' <remarks></remarks>
  Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
    Return System.ComponentModel.TypeDescriptor.GetDefaultEvent(Me, True)
  End Function

  ''' <summary>
  ''' Returns the default property for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>PropertyDescriptor the default property</returns>
  ''' <remarks></remarks>
  Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
    Return System.ComponentModel.TypeDescriptor.GetDefaultProperty(Me, True)
  End Function

  ''' <summary>
  ''' Returns the editor for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <param name="editorBaseType">the base type of the editor to return</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Function GetEditor(editorBaseType As Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
    Return System.ComponentModel.TypeDescriptor.GetEditor(Me, editorBaseType, True)
  End Function

  ''' <summary>
  ''' Returns the events for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <returns>EventDescriptorCollection the events</returns>
  ''' <remarks></remarks>
  Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, True)
  End Function

  ''' <summary>
  ''' Returns the events for this Typedescriptor.  It uses the DefaultTypeDescriptor, and has no changes.
  ''' </summary>
  ''' <param name="attributes">The attributes to use to get the events</param>
  ''' <returns>EventDescriptorCollection the events</returns>
  ''' <remarks></remarks>
  Function GetEvents(attributes() As Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return System.ComponentModel.TypeDescriptor.GetEvents(Me, attributes, True)
  End Function

  ''' <summary>
  ''' Returns the properties filtered to only match the type for this Typedescriptor.
  ''' </summary>
  ''' <returns>PropertyDescriptorCollection the properties filtered based on the value of type</returns>
  ''' <remarks></remarks>
  Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    Return GetFilteredProperties(New Attribute() {})
  End Function

  ''' <summary>
  ''' Returns the properties filtered to only match the type for this Typedescriptor.
  ''' </summary>
  ''' <param name="attributes">The attributes to use to filter the properties</param>
  ''' <returns>PropertyDescriptorCollection the properties filtered based on the value of type</returns>
  ''' <remarks></remarks>
  Function GetProperties(attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    Return GetFilteredProperties(attributes)
  End Function

  ''' <summary>
  ''' Returns the property owner for this Typedescriptor.  It simply returns this Typedescriptor.
  ''' </summary>
  ''' <param name="pd">the property descriptor of interest</param>
  ''' <returns>Object the property owner</returns>
  ''' <remarks></remarks>
  Function GetPropertyOwner(pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
    ' This object owns every descriptor it returns, including ones inherited from TableHeader.
    Return Me
  End Function


#End Region

#Region "ENUMS"
  ''' <summary>
  ''' Makes the grid list the localized description of each member rather than its name.
  ''' </summary>
  <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
  Public Enum TableField


    ''' <summary>
    ''' Members after Blank take consecutive implicit numbers, so inserting or reordering a member
    ''' changes the number of every later one. Anything stored by number would then map to a
    ''' different field.
    ''' </summary>
    <LocalizableDescription("str_Blank")>
    Blank = 0

    <LocalizableDescription("str_Group")>
    CostObjectGroup

    <LocalizableDescription("str_Name1")>
    CostObjectName
    <LocalizableDescription("str_Quantity")>
    CostObjectQuantity
    <LocalizableDescription("str_Cost1")>
    CostObjectUnitCost
    <LocalizableDescription("str_Unit")>
    CostObjectUnit
    <LocalizableDescription("str_Total")>
    CostObjectTotal

    <LocalizableDescription("str_Ringset1")>
    Ringset

    <LocalizableDescription("str_Ring")>
    Ring
    <LocalizableDescription("str_Hole")>
    Hole
    <LocalizableDescription("str_Slot")>
    Slot

    <LocalizableDescription("str_Charge4")>
    Charge
    <LocalizableDescription("str_Priming_Point4")>
    PrimingPoint

    <LocalizableDescription("str_Blast")>
    Blast

  End Enum

#End Region

End Class
