' Highlights and selects the charges of the active ring by hit-testing the screen polylines that
' RingChargesScreenElement keeps in its ChargePolylines map, which Draw and every mouse handler
' share. Mouse moves set HotCharge to the first charge whose polyline lies within 5 units of the
' pointer and switch the cursor to a hand. A left click or a finished selection rectangle updates
' SelectedCharges, where Ctrl or Shift keeps the existing selection. Draw then walks the ring's
' holes and the slot's holes and highlights only the charges that are hot or selected.
#Region " Imports "

Imports System.Drawing
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

#End Region

Public Class RingChargeUserInteractionLayer
    Inherits Rendering.SceneItem

    ''' <summary>
    ''' Changed only through the Cursor property, so OnCursorChanged runs only when the cursor
    ''' really changes.
    ''' </summary>
    Private _cursor As Cursor
    Private _chargelines As ScreenElementChargeLines
    Private _rectangle_selection_overlay As RectangularSelectionOverlay
    ''' <summary>
    ''' The charge under the pointer, or Nothing when no polyline is within 5 units of it.
    ''' </summary>
    Private _hot_charge As Charge
    Public Const PI_HOT_CHARGE As String = "HotCharge"
    Private _charge_selection As ObservableCollectionWithElementPropertyChanged(Of Charge)

#Region " Cursor "

    Private Property Cursor() As Cursor
        Get
            Return Me._cursor
        End Get
        Set(ByVal value As Cursor)
            ' OnMouseMove assigns the cursor on every move, so this identity check keeps
            ' OnCursorChanged from firing when the cursor stays the same.
            If Me._cursor Is value Then Return
            Me._cursor = value
            OnCursorChanged(Me._cursor)
        End Set
    End Property


#End Region

    Public Property RingChargesScreenElement() As ScreenElementChargeLines
        Get
            ' Created on first read, so callers always get an element from the getter. Unlike
            ' HotCharge, replacing it raises no property change.
            If Me._chargelines Is Nothing Then
                Me._chargelines = New ScreenElementChargeLines
            End If
            Return Me._chargelines
        End Get
        Set(ByVal value As ScreenElementChargeLines)
            If value Is Me._chargelines Then Return
            Me._chargelines = value
        End Set
    End Property

    Public ReadOnly Property RectangleSelectionLayer() As RectangularSelectionOverlay
        Get
            If Me._rectangle_selection_overlay Is Nothing Then
                Me._rectangle_selection_overlay = New RectangularSelectionOverlay
                ' The handler is attached only when the overlay is created. The property is
                ' read-only, so the overlay and its subscription last as long as this layer.
                AddHandler Me._rectangle_selection_overlay.SelectionRectangleDefined, AddressOf onRectangleSelectionDefined
            End If
            Return Me._rectangle_selection_overlay
        End Get
    End Property

    Protected Overrides Sub SetupItems()
        ' Reading the property here also creates the overlay and wires its rectangle event before
        ' it joins the child items.
        Me.Items.Add(Me.RectangleSelectionLayer)
    End Sub

    Public Property HotCharge() As Charge
        Get
            Return Me._hot_charge
        End Get
        Set(ByVal value As Charge)
            ' Hovering along one polyline reassigns the same charge on each move, and this check
            ' keeps PropertyChanged from firing each time.
            If Me._hot_charge Is value Then Return
            Me._hot_charge = value
            OnPropertyChanged(PI_HOT_CHARGE)
        End Set
    End Property

    Public ReadOnly Property SelectedCharges() As ObservableCollectionWithElementPropertyChanged(Of Charge)
        Get
            If Me._charge_selection Is Nothing Then
                Me._charge_selection = New ObservableCollectionWithElementPropertyChanged(Of Charge)
            End If
            Return Me._charge_selection
        End Get
    End Property

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal viewport As UUBase.Rendering.Viewport, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal base_units As Boolean)
        ' The base draws first, so the highlights are painted over it.
        MyBase.Draw(g, viewport, plane, base_units)
        If Me.RingChargesScreenElement Is Nothing Then Return
        If Me.RingChargesScreenElement.ActiveRing Is Nothing OrElse g Is Nothing OrElse viewport Is Nothing OrElse plane Is Nothing Then Return

        ' Every charge is passed in, and drawCharge drops the ones that are neither hot nor
        ' selected.
        For Each _hole As Hole In Me.RingChargesScreenElement.ActiveRing.Ring.Holes
            If _hole IsNot Nothing Then
                For Each _charge As Charge In _hole.Charges
                    Me.drawCharge(g, _charge, viewport)
                Next
            End If
        Next

        ' A ring without a slot stops after its own holes.
        If Me.RingChargesScreenElement.ActiveRing.Ring.Slot Is Nothing Then Return

        For Each _hole As Hole In Me.RingChargesScreenElement.ActiveRing.Ring.Slot.Holes
            For Each _charge As Charge In _hole.Charges
                Me.drawCharge(g, _charge, viewport)
            Next
        Next
    End Sub

    Private Sub drawCharge(ByVal g As Graphics, ByVal charge As Charge, ByVal viewport As Viewport)
        Dim _selected As Boolean
        Dim _hot As Boolean
        _selected = Me.SelectedCharges.Contains(charge)
        _hot = charge Is Me.HotCharge
        ' A charge that is both selected and hot is drawn once, with both flags set.
        If Not _selected AndAlso Not _hot Then Return
        ' A charge with no computed polyline has nothing to highlight.
        If Not Me.RingChargesScreenElement.ChargePolylines.ContainsKey(charge) Then Return
        Dim _line As PolylineF = Me.RingChargesScreenElement.ChargePolylines(charge)
        If _line Is Nothing Then Return

        BasicObjectDrawer.highlightPolyline(g, _line, _hot, _selected, True, 10.0!)
    End Sub

    Public Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal viewport As UUBase.Rendering.Viewport)
        MyBase.OnMouseMove(e, viewport)
        If viewport Is Nothing OrElse Me.RingChargesScreenElement Is Nothing OrElse Me.RingChargesScreenElement.ChargePolylines Is Nothing Then Return

        Dim _point As PointF = e.Location
        For Each _kvp As KeyValuePair(Of Charge, PolylineF) In Me.RingChargesScreenElement.ChargePolylines
            Dim _charge As Charge = _kvp.Key
            Dim _polyline As PolylineF = _kvp.Value
            ' The threshold is in the polylines' units, so 4.9 counts as a hit and 5.0 does not.
            ' The first match in dictionary order wins.
            If _polyline Is Nothing OrElse Not (_polyline.distanceTo(_point) < 5) Then Continue For

            Me.HotCharge = _charge
            Me.Cursor = Windows.Forms.Cursors.Hand
            Return
        Next
        ' Reached only when no polyline was near the pointer.
        Me.Cursor = Windows.Forms.Cursors.Arrow
        Me.HotCharge = Nothing
    End Sub

    Public Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal viewport As UUBase.Rendering.Viewport)
        MyBase.OnMouseDown(e, viewport)
        Me.handleLineMouseDown(e, viewport)
    End Sub

    ''' <summary>
    ''' Toggles the clicked charge in or out of the selection without clearing the rest.
    ''' </summary>
    Private Sub handleMouseDownMultiselect(ByVal e As MouseEventArgs, ByVal viewport As Viewport)
        If viewport Is Nothing OrElse Me.RingChargesScreenElement Is Nothing OrElse e.Button <> Windows.Forms.MouseButtons.Left Then Return
        Dim _point As PointF = e.Location

        For Each _kvp As KeyValuePair(Of Charge, PolylineF) In Me.RingChargesScreenElement.ChargePolylines
            Dim _charge As Charge = _kvp.Key
            Dim _polyline As PolylineF = _kvp.Value
            If _polyline Is Nothing OrElse Not (_polyline.distanceTo(_point) < 5) Then Continue For

            If Me.SelectedCharges.Contains(_charge) Then
                Me.SelectedCharges.Remove(_charge)
            Else
                Me.SelectedCharges.Add(_charge)
            End If
            Return
        Next
    End Sub

    Private Sub handleLineMouseDown(ByVal e As MouseEventArgs, ByVal viewport As Viewport)
        If viewport Is Nothing OrElse Me.RingChargesScreenElement Is Nothing OrElse e.Button <> Windows.Forms.MouseButtons.Left Then Return
        Dim _point As PointF = e.Location

        ' The comparison is exact, so Ctrl and Shift held together match neither key and the
        ' selection is cleared. A click on empty space without a modifier also clears it.
        If Control.ModifierKeys <> Keys.Control AndAlso Control.ModifierKeys <> Keys.Shift Then
            Me.SelectedCharges.Clear()
        End If

        For Each _kvp As KeyValuePair(Of Charge, PolylineF) In Me.RingChargesScreenElement.ChargePolylines
            Dim _charge As Charge = _kvp.Key
            Dim _polyline As PolylineF = _kvp.Value
            If _polyline Is Nothing OrElse Not (_polyline.distanceTo(_point) < 5) Then Continue For

            ' Without a modifier the selection was just cleared, so Contains is false and the
            ' clicked charge becomes the only one selected. Removal happens only with Ctrl or
            ' Shift.
            If Me.SelectedCharges.Contains(_charge) Then
                Me.SelectedCharges.Remove(_charge)
                Return
            End If
            Me.SelectedCharges.Add(_charge)
            Return
        Next
    End Sub
    Private Sub onRectangleSelectionDefined(ByVal sender As Object, ByVal e As RectangularSelectionOverlay.RectangleDefinedEventArgs)

        Dim _rect As RectangleF = e.Rectangle

        Dim _selected_charges As New List(Of Charge)


        ' A charge is taken only if its whole polyline lies inside the rectangle. Touching the
        ' rectangle is not enough.
        For Each _kvp As KeyValuePair(Of Charge, PolylineF) In Me.RingChargesScreenElement.ChargePolylines

            Dim _include As Boolean = True
            ' Without this guard, an empty polyline would pass the all-points test and be
            ' selected.
            If _kvp.Value.Points.Count < 1 Then Continue For
            For Each _point As PointF In _kvp.Value.Points
                ' RectangleF.Contains treats the right and bottom edges as outside, so a point
                ' exactly on them excludes the charge.
                If Not _rect.Contains(_point) Then _include = False : Exit For
            Next

            If _include Then _selected_charges.Add(_kvp.Key)
        Next

        ' With a modifier the rectangle only adds charges and never removes any, unlike clicking.
        If Control.ModifierKeys = Keys.Control OrElse Control.ModifierKeys = Keys.Shift Then
            For Each _charge As Charge In _selected_charges
                If Not Me.SelectedCharges.Contains(_charge) Then Me.SelectedCharges.Add(_charge)
            Next
        Else
            ' Without a modifier the rectangle's charges replace the whole selection, even when
            ' that list is empty.
            Me.SelectedCharges.Clear()
            Me.SelectedCharges.AddRange(_selected_charges)

        End If
    End Sub


End Class
