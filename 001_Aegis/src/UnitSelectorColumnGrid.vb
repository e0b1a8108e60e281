' A grid that lets the user change the display unit of numeric ColumnDouble columns from each
' column's filter popup. It also pushes settings for decimal digits, trailing zeros and base units
' down to those columns. When a popup opens on a column with a unit converter, PopupOpening puts a
' selector matching the converter type into the popup and stores the popup and column in fields.
' SelectedUnitChanged then reads those fields to rebuild that column's converter with the chosen
' unit and disposes the popup, so it depends on PopupOpening having run first. Digit settings are
' applied again after every data binding.
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.StromaSuperGrid.Columns
Imports CalteNor
Imports UUBase.Common.Math.Units

Partial Public Class UnitSelectorColumnGrid
    Inherits StromaGrid
    Implements System.ComponentModel.INotifyPropertyChanged, IBaseOrTargetUnit, IDisplayDecimals, IProdiveUnitSelection

    ''' <summary>
    ''' Column whose filter popup last received a unit selector. PopupOpening sets it and
    ''' SelectedUnitChanged reads it; it stays Nothing until the first such popup opens.
    ''' </summary>
    Private ColSingle As ColumnDouble

    ''' <summary>
    ''' Popup that holds the active unit selector. It is stored so that SelectedUnitChanged can
    ''' dispose it once a unit is picked.
    ''' </summary>
    Private fp As DevComponents.DotNetBar.SuperGrid.FilterPopup

    Private _displayUnitSelector As Boolean
    ''' <summary>
    ''' The unit selector can only be reached through the filter popup. So this setter also turns
    ''' column filtering on or off, and invalidates layout and render so the filter glyphs appear or
    ''' disappear right away.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return Me._displayUnitSelector
        End Get
        Set(ByVal value As Boolean)
            Me._displayUnitSelector = value
            SuperGridControl1.PrimaryGrid.EnableColumnFiltering = value
            SuperGridControl1.PrimaryGrid.EnableFiltering = value
            SuperGridControl1.PrimaryGrid.InvalidateLayout()
            SuperGridControl1.PrimaryGrid.InvalidateRender()
        End Set
    End Property

    Private _displayedDigits As Integer
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return Me._displayedDigits
        End Get
        Set(ByVal value As Integer)
            ' Columns are only updated on a real change, so setting the same value again skips the
            ' loop over every column.
            If Me._displayedDigits <> value Then
                Me._displayedDigits = value
                UpdateRowDisplayDigits()
            End If
        End Set
    End Property

    Private _displayTrailingZeros As Boolean
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return Me._displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If Me._displayTrailingZeros <> value Then
                Me._displayTrailingZeros = value
                UpdateRowDisplayDigits()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the grid's digit and trailing-zero settings to columns whose type is exactly
    ''' ColumnDouble. The check uses type equality, so a class derived from ColumnDouble is skipped
    ''' here, although the TypeOf test in DisplayBaseUnits does reach it.
    ''' </summary>
    Protected Sub UpdateRowDisplayDigits()
        For Each col As GridColumn In MyBase.PrimaryGrid.Columns
            If col.GetType() = GetType(ColumnDouble) Then
                Dim colDouble = CType(col, ColumnDouble)
                colDouble.DisplayedDigits = Me.DisplayedDigits
                colDouble.DisplayTrailingZeros = Me.DisplayTrailingZeros
            End If
        Next
    End Sub

    Private Sub PopupOpening(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridFilterPopupOpeningEventArgs)

        ' Default grip size for every filter popup. It is replaced further down only when a unit
        ' selector is put in.
        e.FilterPopup.GripSize = New System.Drawing.Size(14, 30)

        If TypeOf e.GridColumn Is ColumnDouble Then
            Dim col = CType(e.GridColumn, ColumnDouble)
            If col.UnitConverter IsNot Nothing Then
                Dim sel As AbstractUnitSelectorControl = Nothing

                ' Select Case on a Type compares for equality, so only these exact converter types
                ' match. A derived or unlisted converter leaves sel as Nothing, and the popup
                ' keeps its normal filter content.
                Select Case col.UnitConverter.GetType()

                Case GetType(LengthConverter)
                    sel = New LengthUnitSelectorControl()
                Case GetType(AreaConverter)
                    sel = New AreaUnitSelectorControl()
                Case GetType(WeightConverter)
                    sel = New WeightUnitSelectorControl()
                Case GetType(WeightEnergyConverter)
                    sel = New WeightEnergyUnitSelectorControl()
                Case GetType(HyperbolicEnergyFactorByMassConverter)
                    sel = New HyperbolicEnergyFactorByMassUnitSelectorControl()
                Case GetType(TimeConverter)
                    sel = New TimeUnitSelectorControl()
                Case GetType(PressureConverter)
                    sel = New PressureUnitSelectorControl()
                Case GetType(SpecificVolumeConverter)
                    sel = New SpecificVolumeUnitSelectorControl()
                Case GetType(EnergyConverter)
                    sel = New EnergyUnitSelectorControl()
                Case GetType(SphericalScaledDistanceByEnergyConverter)
                    sel = New SphericalScaledDistanceByEnergySelectorControl()
                Case GetType(SphericalScaledDistanceConverter)
                    sel = New SphericalScaledDistanceSelectorControl()
                Case GetType(SqrtWeightConverter)
                    sel = New SqrtWeightUnitSelectorControl()
                Case GetType(TemperatureConverter)
                    sel = New TemperatureUnitSelectorControl()
                Case GetType(VelocityConverter)
                    sel = New VelocityUnitSelectorControl()
                Case GetType(BulkEnergyConverter)
                    sel = New BulkEnergyUnitSelectorControl()
                Case GetType(CylindricalScaledDistanceByEnergyConverter)
                    sel = New CylindricalScaledDistanceByEnergySelectorControl()
                Case GetType(CylindricalScaledDistanceConverter)
                    sel = New CylindricalScaledDistanceSelectorControl()
                Case GetType(DensityConverter)
                    sel = New DensityUnitSelectorControl()
                Case GetType(HyperbolicPowderFactorByVolumeConverter)
                    sel = New HyperbolicPowerFactorByVolumeUnitSelectorControl()
                Case GetType(LinearMassDensityConverter)
                    sel = New LinearMassDensityUnitSelectorControl()
                Case GetType(PercentConverter)
                    sel = New PercentUnitSelectorControl()
                Case GetType(PowderFactorConverter)
                    sel = New PowderFactorUnitSelectorControl()
                Case GetType(AngleConventionConverter)
                    sel = New AngleConventionUnitSelectorControl()
                End Select

                If sel IsNot Nothing Then
                    ' These fields are overwritten each time a selector popup opens, so only the
                    ' most recently opened column is changed by SelectedUnitChanged.
                    Me.fp = e.FilterPopup
                    Me.ColSingle = col
                    e.FilterPopup.Control = sel
                    e.FilterPopup.ResizeMode = PopupResizeMode.None
                    ' A handler is added to each new selector instance. The chosen unit reaches
                    ' SelectedUnitChanged through this event rather than through the grid's
                    ' filter.
                    AddHandler sel.UnitSelected, AddressOf SelectedUnitChanged
                    ' The grip is made as wide as the selector and 10 pixels high. Resizing was
                    ' turned off just above, so the popup keeps the selector's size.
                    e.FilterPopup.GripSize = New Drawing.Size(e.FilterPopup.Control.Size.Width, 10)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Replaces the stored column's converter with a new one of the same type. It keeps the old
    ''' BaseIndex and uses the picked UnitIndex as the target. For example, a LengthConverter with
    ''' BaseIndex b and a picked index of 3 becomes New LengthConverter(b, 3). The sender is not
    ''' consulted; ColSingle decides which column changes.
    ''' </summary>
    Private Sub SelectedUnitChanged(ByVal sender As Object, ByVal eventArg As AbstractUnitSelectorControl.UnitSelectedEventArg)


        ' The converter's runtime type picks the constructor. A type not listed below leaves the
        ' converter unchanged, but the rest of the method still runs.
        Dim type = Me.ColSingle.UnitConverter.GetType()

        Select Case type

        Case GetType(LengthConverter)
            Me.ColSingle.UnitConverter = New LengthConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(AreaConverter)
            Me.ColSingle.UnitConverter = New AreaConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(WeightConverter)
            Me.ColSingle.UnitConverter = New WeightConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(WeightEnergyConverter)
            Me.ColSingle.UnitConverter = New WeightEnergyConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(HyperbolicEnergyFactorByMassConverter)
            Me.ColSingle.UnitConverter = New HyperbolicEnergyFactorByMassConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(HyperbolicPowderFactorByVolumeConverter)
            Me.ColSingle.UnitConverter = New HyperbolicPowderFactorByVolumeConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(AngleConventionConverter)
            Me.ColSingle.UnitConverter = New AngleConventionConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(TimeConverter)
            Me.ColSingle.UnitConverter = New TimeConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(PressureConverter)
            Me.ColSingle.UnitConverter = New PressureConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(SpecificVolumeConverter)
            Me.ColSingle.UnitConverter = New SpecificVolumeConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(EnergyConverter)
            Me.ColSingle.UnitConverter = New EnergyConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(SphericalScaledDistanceByEnergyConverter)
            Me.ColSingle.UnitConverter = New SphericalScaledDistanceByEnergyConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(SphericalScaledDistanceConverter)
            Me.ColSingle.UnitConverter = New SphericalScaledDistanceConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(SqrtWeightConverter)
            Me.ColSingle.UnitConverter = New SqrtWeightConverter(ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(TemperatureConverter)
            Me.ColSingle.UnitConverter = New TemperatureConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(VelocityConverter)
            Me.ColSingle.UnitConverter = New VelocityConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(BulkEnergyConverter)
            Me.ColSingle.UnitConverter = New BulkEnergyConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(CylindricalScaledDistanceByEnergyConverter)
            Me.ColSingle.UnitConverter = New CylindricalScaledDistanceByEnergyConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(CylindricalScaledDistanceConverter)
            Me.ColSingle.UnitConverter = New CylindricalScaledDistanceConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(DensityConverter)
            Me.ColSingle.UnitConverter = New DensityConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(LinearMassDensityConverter)
            Me.ColSingle.UnitConverter = New LinearMassDensityConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(PercentConverter)
            Me.ColSingle.UnitConverter = New PercentConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        Case GetType(PowderFactorConverter)
            Me.ColSingle.UnitConverter = New PowderFactorConverter(Me.ColSingle.UnitConverter.BaseIndex, eventArg.UnitIndex)
        End Select

        ' Turns base-unit display off on this column only, so the newly chosen target unit is
        ' shown. The grid's own _displayBaseUnits field and the other columns are not touched.
        Me.ColSingle.DisplayBaseUnits = False
        ' Disposing the stored popup removes it once a unit is chosen. The fields still refer to
        ' it and to the column until the next popup opens.
        Me.fp.Dispose()


    End Sub

    ''' <summary>
    ''' The DisplayBaseUnits setter raises this event, so bindings to that property are told of
    ''' changes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Sends propertyName unchanged in the event arguments. Callers pass the property's name as a
    ''' literal string.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Private _displayBaseUnits As Boolean
    ''' <summary>
    ''' Overrides the base property without calling MyBase; the value is kept in _displayBaseUnits.
    ''' Unlike DisplayedDigits, the setter has no change check, so every assignment loops over the
    ''' columns and raises PropertyChanged.
    ''' </summary>
    Public Overrides Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            _displayBaseUnits = value
            ' The TypeOf test also matches classes derived from ColumnDouble, unlike the exact
            ' type check in UpdateRowDisplayDigits.
            For Each col As Object In MyBase.PrimaryGrid.Columns
                If TypeOf col Is ColumnDouble Then
                    CType(col, ColumnDouble).DisplayBaseUnits = _displayBaseUnits
                End If
            Next
            OnPropertyChanged("DisplayBaseUnits")
        End Set
    End Property

    ''' <summary>
    ''' Data binding can create or replace columns, so digits and trailing zeros are applied again
    ''' once binding finishes. Without this, new columns would not take the grid's settings until
    ''' DisplayedDigits or DisplayTrailingZeros changed.
    ''' </summary>
    Private Sub UnitSelectorColumnGrid_DataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs) Handles SuperGridControl1.DataBindingComplete
        ' Only digit settings are applied again here. Base-unit display on new columns follows
        ' only later assignments to DisplayBaseUnits.
        UpdateRowDisplayDigits()
    End Sub

End Class
