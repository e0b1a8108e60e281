' Lets users change the display unit of double-valued grid columns through each column's filter
' popup, and pushes grid-wide display settings down to those columns. When a popup opens on a
' column with a recognised converter, showUnitSelector puts a matching unit selector control into
' the popup and stores the column and popup in fields. setUnitOnButtonClick later reads those
' fields to rebuild the converter and close the popup, so a popup must have opened before any
' selection arrives. The digit, trailing-zero and base-unit properties keep their own value and
' copy it to the ColumnDouble columns, and the settings are applied again after data binding
' completes.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.StromaSuperGrid.Columns
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Units.Density
Imports UUBase.Common.Math.Units.Length
Imports UUBase.Common.Math.Units.LinearMassDensity
Imports UUBase.Common.Math.Units.MassEnergy
Imports UUBase.Common.Math.Units.Percent
Imports UUBase.Common.Math.Units.SpecificVolume
Partial Public Class UnitSelectorColumnGrid
    Inherits StromaGrid
    Implements INotifyPropertyChanged
    Implements IBaseOrTargetUnit
    Implements IDisplayDecimals
    Implements IProdiveUnitSelection

    ''' <summary>
    ''' Column whose unit is being chosen; showUnitSelector sets it and setUnitOnButtonClick reads
    ''' it, so it only has meaning between a popup opening and a unit being picked.
    ''' </summary>
    Private unitColumn As ColumnDouble
    ''' <summary>
    ''' Popup that currently holds a unit selector; it is disposed once a unit is picked, but the
    ''' field keeps the reference.
    ''' </summary>
    Private unitFilterPopup As FilterPopup

    ''' <summary>
    ''' Holds the DisplayUnitSelector value; nothing here reads it except that property's getter.
    ''' </summary>
    Private mDisplayUnitSelector As Boolean
    Private m_displayedDigits As Integer
    Private m_displayTrailingZeros As Boolean
    Private m_displayBaseUnits As Boolean

    ''' <summary>
    ''' Runs as the filter popup opens. For a double-input column whose converter type appears in
    ''' the list, it replaces the popup content with that converter's unit selector. Any other
    ''' column keeps the normal filter popup.
    ''' </summary>
    Private Sub showUnitSelector(sender As Object, e As GridFilterPopupOpeningEventArgs)
        Dim selectedColumn As ColumnDouble = Nothing
        Dim unitSelectorControl As AbstractUnitSelectorControl = Nothing

        ' The grip size is set before any checks, so popups that get no unit selector still use
        ' this 14 by 30 grip.
        e.FilterPopup.GripSize = New Size(14, 30)

        ' The editor type must match exactly, so a subclass of GridDoubleInput does not count
        ' here.
        If e.GridColumn.EditorType = GetType(CalteNor.StromaSuperGrid.CellEditor.GridDoubleInput) Then
            selectedColumn = CType(e.GridColumn, ColumnDouble)

            If selectedColumn.UnitConverter IsNot Nothing Then
                unitSelectorControl = Nothing

                ' Types are compared exactly, so a converter subclass or an unlisted converter
                ' leaves unitSelectorControl as Nothing. This list must stay in step with the one
                ' in setUnitOnButtonClick.
                Select Case selectedColumn.UnitConverter.GetType()
                    Case GetType(LengthConverter)
                        unitSelectorControl = New LengthUnitSelectorControl()
                    Case GetType(VelocityConverter)
                        unitSelectorControl = New VelocityUnitSelectorControl()
                    Case GetType(AreaConverter)
                        unitSelectorControl = New AreaUnitSelectorControl()
                    Case GetType(BulkEnergyConverter)
                        unitSelectorControl = New BulkEnergyUnitSelectorControl
                    Case GetType(CylindricalScaledDistanceByEnergyConverter)
                        unitSelectorControl = New CylindricalScaledDistanceByEnergySelectorControl
                    Case GetType(CylindricalScaledDistanceConverter)
                        unitSelectorControl = New CylindricalScaledDistanceSelectorControl
                    Case GetType(DensityConverter)
                        unitSelectorControl = New DensityUnitSelectorControl
                    Case GetType(LinearMassDensityConverter)
                        unitSelectorControl = New LinearMassDensityUnitSelectorControl
                    Case GetType(HyperbolicPowderFactorByVolumeConverter)
                        unitSelectorControl = New HyperbolicPowerFactorByVolumeUnitSelectorControl
                    Case GetType(PercentConverter)
                        unitSelectorControl = New PercentUnitSelectorControl
                    Case GetType(PowderFactorConverter)
                        unitSelectorControl = New PowderFactorUnitSelectorControl
                    Case GetType(PressureConverter)
                        unitSelectorControl = New PressureUnitSelectorControl
                    Case GetType(SpecificVolumeConverter)
                        unitSelectorControl = New SpecificVolumeUnitSelectorControl
                    Case GetType(EnergyConverter)
                        unitSelectorControl = New EnergyUnitSelectorControl
                    Case GetType(SphericalScaledDistanceByEnergyConverter)
                        unitSelectorControl = New SphericalScaledDistanceByEnergySelectorControl
                    Case GetType(SphericalScaledDistanceConverter)
                        unitSelectorControl = New SphericalScaledDistanceSelectorControl
                    Case GetType(SqrtWeightConverter)
                        unitSelectorControl = New SqrtWeightUnitSelectorControl()
                    Case GetType(TemperatureConverter)
                        unitSelectorControl = New TemperatureUnitSelectorControl
                    Case GetType(TimeConverter)
                        unitSelectorControl = New TimeUnitSelectorControl
                    Case GetType(WeightConverter)
                        unitSelectorControl = New WeightUnitSelectorControl
                    Case GetType(WeightEnergyConverter)
                        unitSelectorControl = New WeightEnergyUnitSelectorControl()
                    Case GetType(HyperbolicEnergyFactorByMassConverter)
                        unitSelectorControl = New HyperbolicEnergyFactorByMassUnitSelectorControl
                    Case GetType(AngleConventionConverter)
                        unitSelectorControl = New AngleConventionUnitSelectorControl

                End Select

                ' The shared fields are only overwritten when a selector exists, so a popup
                ' without one leaves the earlier column and popup in place.
                If unitSelectorControl IsNot Nothing Then
                    unitFilterPopup = e.FilterPopup
                    unitColumn = selectedColumn
                    e.FilterPopup.Control = unitSelectorControl
                    e.FilterPopup.ResizeMode = PopupResizeMode.None

                    ' A new control is made on every opening, so each instance gets exactly one
                    ' handler.
                    AddHandler unitSelectorControl.UnitSelected, AddressOf setUnitOnButtonClick
                    ' The grip is widened to the selector's width and made 10 high, replacing the
                    ' default set above.
                    e.FilterPopup.GripSize = New Size(e.FilterPopup.Control.Size.Width, 10)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a new converter of the same type that keeps the current base index and uses the
    ''' picked unit as its target. For example, a LengthConverter with base index 0 plus a chosen
    ''' index 3 becomes New LengthConverter(0, 3). Because it reads unitColumn and unitFilterPopup,
    ''' it only works after showUnitSelector has stored them. A converter type missing from this
    ''' list keeps its old converter, but base-unit display is still turned off and the popup is
    ''' still closed.
    ''' </summary>
    Private Sub setUnitOnButtonClick(sender As Object, e As AbstractUnitSelectorControl.UnitSelectedEventArg)
        Select Case unitColumn.UnitConverter.GetType()
            Case GetType(LengthConverter)
                unitColumn.UnitConverter = New LengthConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(VelocityConverter)
                unitColumn.UnitConverter = New VelocityConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(AreaConverter)
                unitColumn.UnitConverter = New AreaConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(BulkEnergyConverter)
                unitColumn.UnitConverter = New BulkEnergyConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(CylindricalScaledDistanceByEnergyConverter)
                unitColumn.UnitConverter = New CylindricalScaledDistanceByEnergyConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(CylindricalScaledDistanceConverter)
                unitColumn.UnitConverter = New CylindricalScaledDistanceConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(DensityConverter)
                unitColumn.UnitConverter = New DensityConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(LinearMassDensityConverter)
                unitColumn.UnitConverter = New LinearMassDensityConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(HyperbolicPowderFactorByVolumeConverter)
                unitColumn.UnitConverter = New HyperbolicPowderFactorByVolumeConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(PercentConverter)
                unitColumn.UnitConverter = New PercentConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(PowderFactorConverter)
                unitColumn.UnitConverter = New PowderFactorConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(PressureConverter)
                unitColumn.UnitConverter = New PressureConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(SpecificVolumeConverter)
                unitColumn.UnitConverter = New SpecificVolumeConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(EnergyConverter)
                unitColumn.UnitConverter = New EnergyConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(SphericalScaledDistanceByEnergyConverter)
                unitColumn.UnitConverter = New SphericalScaledDistanceByEnergyConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(SphericalScaledDistanceConverter)
                unitColumn.UnitConverter = New SphericalScaledDistanceConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(SqrtWeightConverter)
                unitColumn.UnitConverter = New SqrtWeightConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(TemperatureConverter)
                unitColumn.UnitConverter = New TemperatureConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(TimeConverter)
                unitColumn.UnitConverter = New TimeConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(WeightConverter)
                unitColumn.UnitConverter = New WeightConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(WeightEnergyConverter)
                unitColumn.UnitConverter = New WeightEnergyConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(HyperbolicEnergyFactorByMassConverter)
                unitColumn.UnitConverter = New HyperbolicEnergyFactorByMassConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)
            Case GetType(AngleConventionConverter)
                unitColumn.UnitConverter = New AngleConventionConverter(unitColumn.UnitConverter.BaseIndex, e.UnitIndex)

        End Select

        ' This column stops showing base units so the new target unit shows. The grid-level
        ' m_displayBaseUnits is left as it is, so the grid and this column can differ until
        ' DisplayBaseUnits is set again.
        unitColumn.DisplayBaseUnits = False

        ' Disposing closes the popup once the unit has been applied.
        unitFilterPopup.Dispose()

    End Sub

    ''' <summary>
    ''' Re-applies the grid's digit settings so that every ColumnDouble present after binding uses
    ''' the current DisplayedDigits and DisplayTrailingZeros.
    ''' </summary>
    Private Sub UnitSelectorColumnGrid_DataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs)
        UpdateRowDisplayDigits()
    End Sub

    ''' <summary>
    ''' Hidden from designer serialization, so the value is not written into designer code. The
    ''' setter turns column filtering and filtering on or off together on SuperGridControl1's
    ''' primary grid, since the unit selector opens through the filter popup. It then invalidates
    ''' layout and rendering so the filter UI appears or disappears.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return mDisplayUnitSelector
        End Get
        Set(value As Boolean)
            mDisplayUnitSelector = value

            SuperGridControl1.PrimaryGrid.EnableColumnFiltering = value
            SuperGridControl1.PrimaryGrid.EnableFiltering = value

            SuperGridControl1.PrimaryGrid.InvalidateLayout()
            SuperGridControl1.PrimaryGrid.InvalidateRender()

        End Set
    End Property


    ''' <summary>
    ''' Setting the same value does nothing; only a change is pushed to the columns. The value stays
    ''' 0 until it is first set.
    ''' </summary>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return m_displayedDigits
        End Get
        Set(ByVal value As Integer)
            If m_displayedDigits <> value Then
                m_displayedDigits = value
                UpdateRowDisplayDigits()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like DisplayedDigits, only a changed value triggers a push to the columns.
    ''' </summary>
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return m_displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If m_displayTrailingZeros <> value Then
                m_displayTrailingZeros = value
                UpdateRowDisplayDigits()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies both digit settings onto each column whose type is exactly ColumnDouble. Subclasses
    ''' are skipped here, while DisplayBaseUnits uses TypeOf and so does reach them.
    ''' </summary>
    Protected Sub UpdateRowDisplayDigits()
        For Each col As GridColumn In PrimaryGrid.Columns
            If col.GetType() = GetType(ColumnDouble) Then
                Dim uCol As ColumnDouble = CType(col, ColumnDouble)
                uCol.DisplayedDigits = Me.DisplayedDigits
                uCol.DisplayTrailingZeros = Me.DisplayTrailingZeros
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the digit properties, this setter always applies the value and raises
    ''' PropertyChanged, even when the value has not changed. Setting it overwrites the per-column
    ''' DisplayBaseUnits = False left behind by a unit selection.
    ''' </summary>
    Public Overrides Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return m_displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            m_displayBaseUnits = value
            For Each col As Object In PrimaryGrid.Columns
                If TypeOf col Is ColumnDouble Then
                    CType(col, ColumnDouble).DisplayBaseUnits = m_displayBaseUnits
                End If
            Next
            OnPropertyChanged("DisplayBaseUnits")
        End Set
    End Property

    ' Create the OnPropertyChanged method to raise the event
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with this grid as sender; only DisplayBaseUnits calls it.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
