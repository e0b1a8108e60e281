' A user control that lets the user pick a hole diameter from those a drill rig offers, then
' writes it onto a ring's holes. Setting Drill, DisplayBaseUnits or HoleDiameter rebuilds the
' combo list through SetupSelectableDiameters and raises PropertyChanged. A committed combo pick
' feeds back through the HoleDiameter setter. ApplyToRing then pushes the stored diameter to the
' chosen holes, their charges and the ring's drilling parameters.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Public Class ChangeHoleDiameterControl
    Implements INotifyPropertyChanged

    Public Const DRILL_PROPERTY_IDENTIFIER As String = "Drill"
    Private _drill As DrillRig
    Public Property Drill As DrillRig
        Get
            Return _drill
        End Get
        Set(ByVal value As DrillRig)
            If _drill IsNot value Then
                _drill = value
                SetupSelectableDiameters()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Drill"))
            End If
        End Set
    End Property

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private _displaybaseunits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displaybaseunits
        End Get
        Set(value As Boolean)
            If _displaybaseunits = value Then Exit Property

            _displaybaseunits = value
            SetupSelectableDiameters()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DisplayBaseUnits"))
        End Set
    End Property

    Public Const HOLE_DIAMETER_PROPERTY_IDENTIFIER As String = "HoleDiameter"
    Private _holeDiameter As Double
    Public Property HoleDiameter As Double
        Get
            Return _holeDiameter
        End Get
        Set(ByVal value As Double)
            If _holeDiameter = value Then Exit Property

            _holeDiameter = value
            SetupSelectableDiameters()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HoleDiameter"))
        End Set
    End Property

    ''' <summary>
    ''' The handler is detached while the data source is replaced and the selection is set, so these
    ''' changes made in code don't re-enter HoleDiameter. Finally re-attaches it even if binding
    ''' throws.
    ''' </summary>
    Private Sub SetupSelectableDiameters()
        Try
            RemoveHandler holeDiameterSandComboControl.SelectedIndexChanged, AddressOf holeDiameterSandCombo_SelectedIndexChanged
            holeDiameterLabel.Text = If(_displaybaseunits, My.Resources.UI_Strings.str_mm, My.Resources.UI_Strings.str_in)
            holeDiameterSandComboControl.DataSource = Nothing

            If _drill IsNot Nothing Then
                ' Items are sorted ascending by diameter. Value always keeps the millimetre
                ' figure, and only Display follows the unit choice, so 25.4 is shown converted to
                ' 1 inch.
                Dim sizes = (From diameter In _drill.AvailableHoleDiameters Order By diameter.HoleDiameter Select Display = If(_displaybaseunits, diameter.HoleDiameter.ToString(), Length.Convert(diameter.HoleDiameter, Length.Unit.Millimeter, Length.Unit.Inch).ToString("")), Value = diameter.HoleDiameter).ToList
                holeDiameterSandComboControl.DisplayMember = "Display"
                holeDiameterSandComboControl.ValueMember = "Value"
                holeDiameterSandComboControl.EnableResizableDropDown = True
                holeDiameterSandComboControl.DataSource = sizes
                holeDiameterSandComboControl.AdjustDropDownWidth()
                ' Selects the entry whose Value equals the stored diameter.
                holeDiameterSandComboControl.SelectedValue = _holeDiameter
            End If
        Finally
            AddHandler holeDiameterSandComboControl.SelectedIndexChanged, AddressOf holeDiameterSandCombo_SelectedIndexChanged
        End Try
    End Sub

    Private Sub holeDiameterSandCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles holeDiameterSandComboControl.SelectionChangeCommitted
        If holeDiameterSandComboControl.SelectedValue Is Nothing Then Exit Sub

        Dim selectedValue = DirectCast(holeDiameterSandComboControl.SelectedValue, Double)
        ' Skipping an unchanged value avoids a needless list rebuild and PropertyChanged event.
        If selectedValue = _holeDiameter Then Exit Sub
        HoleDiameter = selectedValue
    End Sub

    Public Sub ApplyToRing(ByVal ring As RingEntity)
        If ring Is Nothing Then Exit Sub
        If ring.Ring Is Nothing Then Exit Sub

        For Each hole In ring.Ring.Holes
            ' A hole counts as loaded when it has at least one charge. With both boxes checked
            ' every hole is updated, and with neither checked none is.
            If (hole.Charges.Count > 0 AndAlso loadedHolesCheckBox.Checked) OrElse (hole.Charges.Count = 0 AndAlso unLoadedHolesCheckBox.Checked) Then
                ' Halving the millimetre diameter and dividing by 1000 gives the radius in metres,
                ' so 102 mm becomes 0.051.
                hole.Radius = _holeDiameter / 2000.0
                For Each chrg In hole.Charges
                    ' Charges wider than the new hole shrink to fit, and narrower ones keep their
                    ' radius.
                    chrg.Radius = Math.Min(chrg.Radius, hole.Radius)
                Next
            End If
        Next
        ' The drilling parameters take the diameter even when no hole matched the checkboxes.
        If ring.DrillingParameters IsNot Nothing Then ring.DrillingParameters.HoleDiameter = _holeDiameter
        ' Raised once, after all holes and charges are edited.
        ring.notifyGeometryChange()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Class
