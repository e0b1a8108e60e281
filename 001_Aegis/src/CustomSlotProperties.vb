' Presents a slot pattern's area and loading figures as read-only text for a property grid. The
' constructor wraps the pattern in a SlotProperties, and each getter reads it on demand, rounds
' the value and formats it to four decimals with a label. DisplayBaseUnits chooses between the
' converter's base unit and a conversion to its target unit. The constructor also fills the
' settings list that the grid interface exposes, with one read-only entry per displayed property,
' keyed by the PI_ constant whose text matches that property's name.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports StromaPropertyGrid
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core

Public Class CustomSlotProperties
    Implements IStromaPropertyGrid

    ' *****************************************************************
    ' Properties
    ' *****************************************************************
    <Browsable(False)>
    Public Property DisplayBaseUnits As Boolean

    ''' <summary>
    ''' Each PI_ constant holds the exact name of the property beside it and is the key given to
    ''' that property's PropertySettings, so renaming one without the other breaks the pairing.
    ''' </summary>
    Public Const PI_CUT_AREA As String = "CutArea"
    Public ReadOnly Property CutArea As String
        Get
            ' DisplayBaseUnits defaults to False, so the converted target-unit figure is shown
            ' unless a caller sets the flag; its Browsable(False) attribute keeps the flag itself
            ' out of the grid.
            If DisplayBaseUnits Then
                ' Rounding comes before formatting, and f4 always prints four decimals, so a cut
                ' area of 2.5 reads "2.5000" followed by the base unit label.
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.CutArea), m_AreaConverter.BaseUnit)
            Else
                ' Conversion happens before rounding, so the four-decimal step applies to the
                ' converted value rather than the base one.
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_AreaConverter.ConvertFromBase(m_Slot.CutArea)), m_AreaConverter.TargetUnit)
            End If
        End Get
    End Property

    Public Const PI_NUM_HOLES As String = "NumberOfHoles"
    Public ReadOnly Property NumberOfHoles As String
        Get
            ' A plain count, so it is neither rounded nor unit-converted.
            Return m_Slot.HoleCount.ToString
        End Get
    End Property

    Public Const PI_DRILLED_AREA As String = "DrilledArea"
    Public ReadOnly Property DrilledArea As String
        Get
            If DisplayBaseUnits Then
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.DrilledArea), m_AreaConverter.BaseUnit)
            Else
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_AreaConverter.ConvertFromBase(m_Slot.DrilledArea)), m_AreaConverter.TargetUnit)
            End If
        End Get
    End Property

    Public Const PI_PERCENT_DRILLED As String = "PercentDrilled"
    Public ReadOnly Property PercentDrilled As String
        Get
            ' Percentages carry no area unit, so DisplayBaseUnits does not affect them; a value of
            ' 37.5 shows as "37.5000 %" with a space before the sign.
            Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.PercentDrilled), "%")
        End Get
    End Property

    Public Const PI_LOADED_AREA As String = "AreaLoaded"
    Public ReadOnly Property AreaLoaded As String
        Get
            ' The loaded, drilled, empty and cut areas all share this same base-or-target branch.
            If DisplayBaseUnits Then
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.LoadedArea), m_AreaConverter.BaseUnit)
            Else
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_AreaConverter.ConvertFromBase(m_Slot.LoadedArea)), m_AreaConverter.TargetUnit)
            End If
        End Get
    End Property

    Public Const PI_PERCENT_LOADED As String = "PercentLoaded"
    Public ReadOnly Property PercentLoaded As String
        Get
            Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.PercentLoaded), "%")
        End Get
    End Property

    Public Const PI_PERCENT_EMPTY As String = "PercentEmpty"
    Public ReadOnly Property PercentEmpty As String
        Get
            Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.PercentEmpty), "%")
        End Get
    End Property

    Public Const PI_EMPTY_AREA As String = "EmptyArea"
    Public ReadOnly Property EmptyArea As String
        Get
            If DisplayBaseUnits Then
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_Slot.EmptyArea), m_AreaConverter.BaseUnit)
            Else
                Return String.Format("{0:f4} {1}", m_Rounder.Round(m_AreaConverter.ConvertFromBase(m_Slot.EmptyArea)), m_AreaConverter.TargetUnit)
            End If
        End Get
    End Property


    ' *****************************************************************
    ' Members
    ' *****************************************************************
    Private m_SlotPattern As SlotPattern

    ''' <summary>The property-grid view of the slot pattern given: its figures, to four decimals, in square metres or feet.</summary>
    Public Sub New(pattern As SlotPattern)
        m_SlotPattern = pattern
        ' Every getter depends on m_Slot, m_Rounder and m_AreaConverter, so all three are set here
        ' before the instance can be read.
        m_Slot = New SlotProperties(pattern)
        ' One rounder, shared by every getter, applies the 0.0001 step before the f4 formatting.
        m_Rounder = Rounding.GetRoundingToNearestNthValue(0.0001)
        m_AreaConverter = New AreaConverter()
        ' The list must exist before buildPropertySettingsList runs, because that method only
        ' appends to it; calling the method a second time would add a duplicate set of entries.
        _propertyList = New List(Of PropertySettings)
        buildPropertySettingsList()
    End Sub
    Private m_Slot As SlotProperties
    Private m_Rounder As Rounding
    Private m_AreaConverter As AreaConverter

#Region "IStromaPropertyGrid Members"

#Region "Declarations"

    ''' <summary>
    ''' Holds the name of the PropertySettingsList property below, in the same way the PI_ constants
    ''' name theirs.
    ''' </summary>
    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"
    Protected _propertyList As List(Of PropertySettings)

#End Region

#Region "Properties"

    <Browsable(False)>
    Public ReadOnly Property PropertySettingsList As List(Of PropertySettings) Implements IStromaPropertyGrid.PropertySettingsList
        Get
            ' Returns the live list rather than a copy, so entries a caller adds or removes change
            ' what later reads of this property return.
            Return _propertyList
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Adds eight read-only entries, all in the slot-properties category, with display names and
    ''' descriptions taken from resources. The list order is cut area, holes, loaded, drilled,
    ''' empty, then the three percentages, which differs from the order the properties are declared
    ''' in.
    ''' </summary>
    Protected Sub buildPropertySettingsList()
        Dim property7 As PropertySettings = New PropertySettings(PI_CUT_AREA)
        property7.DisplayName = My.Resources.UI_Strings.str_Area_of_Cut
        property7.Description = My.Resources.UI_Strings.str_Area_bounded_by_the_cut
        property7.Category = My.Resources.UI_Strings.str_Slot_Properties
        ' ReadOnly matches the getter-only properties, since there is no setter for an edit to
        ' reach.
        property7.ReadOnly = True
        _propertyList.Add(property7)

        Dim property6 As PropertySettings = New PropertySettings(PI_NUM_HOLES)
        property6.DisplayName = My.Resources.UI_Strings.str_Holes2
        property6.Description = My.Resources.UI_Strings.str_The_number_of_holes_in_the_cut
        property6.Category = My.Resources.UI_Strings.str_Slot_Properties
        property6.ReadOnly = True
        _propertyList.Add(property6)

        Dim property1 As PropertySettings = New PropertySettings(PI_LOADED_AREA)
        property1.DisplayName = My.Resources.UI_Strings.str_Area_Loaded
        property1.Description = My.Resources.UI_Strings.str_Area_of_the_cut_that_is_loaded
        property1.Category = My.Resources.UI_Strings.str_Slot_Properties
        property1.ReadOnly = True
        _propertyList.Add(property1)

        Dim property_dat As PropertySettings = New PropertySettings(PI_DRILLED_AREA)
        property_dat.DisplayName = My.Resources.UI_Strings.str_Area_Drilled
        property_dat.Description = My.Resources.UI_Strings.str_Area_of_the_cut_that_is_drilled
        property_dat.Category = My.Resources.UI_Strings.str_Slot_Properties
        property_dat.ReadOnly = True
        _propertyList.Add(property_dat)

        Dim property_eat As PropertySettings = New PropertySettings(PI_EMPTY_AREA)
        property_eat.DisplayName = My.Resources.UI_Strings.str_Area_Unloaded
        property_eat.Description = My.Resources.UI_Strings.str_Area_of_the_cut_that_is_not_loaded
        property_eat.Category = My.Resources.UI_Strings.str_Slot_Properties
        property_eat.ReadOnly = True
        _propertyList.Add(property_eat)

        Dim propertyP As PropertySettings = New PropertySettings(PI_PERCENT_LOADED)
        propertyP.DisplayName = My.Resources.UI_Strings.str_Percent_Loaded
        propertyP.Description = My.Resources.UI_Strings.str_Percent_of_the_cut_that_is_loaded
        propertyP.Category = My.Resources.UI_Strings.str_Slot_Properties
        propertyP.ReadOnly = True
        _propertyList.Add(propertyP)

        Dim property2 As PropertySettings = New PropertySettings(PI_PERCENT_DRILLED)
        property2.DisplayName = My.Resources.UI_Strings.str_Percent_Drilled
        property2.Description = My.Resources.UI_Strings.str_Percent_of_the_cut_that_is_drilled
        property2.Category = My.Resources.UI_Strings.str_Slot_Properties
        property2.ReadOnly = True
        _propertyList.Add(property2)

        ' The three percentage entries follow the three area entries in the same loaded, drilled,
        ' empty order.
        Dim property_ep As PropertySettings = New PropertySettings(PI_PERCENT_EMPTY)
        property_ep.DisplayName = My.Resources.UI_Strings.str_Percent_Unloaded
        property_ep.Description = My.Resources.UI_Strings.str_Percent_of_the_cut_that_is_not_loaded
        property_ep.Category = My.Resources.UI_Strings.str_Slot_Properties
        property_ep.ReadOnly = True
        _propertyList.Add(property_ep)
    End Sub

#End Region

#End Region

End Class
