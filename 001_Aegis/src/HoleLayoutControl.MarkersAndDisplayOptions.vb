' Supplies the hole-layout view's hover tooltips, on-screen point markers, toolbar selection
' buttons and display-options menu, and the search for rings of another stope that lie near the
' current ring. The tooltip and drawing helpers turn model objects and 3D points into text and
' pixels through the shared _renderer and its viewport. The toolbar is built in two steps:
' CreateHoleLayoutControlButtons adds the selection buttons and then calls CreateDisplayOptions,
' whose menu items the RingSet setter later enables or disables. Setting AdjacentRingsSettings
' recomputes the adjacent rings and passes both the settings and the result to the renderer before
' repainting.
Option Strict On
Option Explicit On

Imports UUBase.Common
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Model
Imports UUBase.Common.Abstract
Imports UUBase.Common.Core
Imports UUBase.Common.Interfaces
Imports UUBase.Common.Math.Expression
Imports ProjectTree.ProjectExplorer.ProjectTree
Imports CalteNor
Imports UU_CAD.UI

Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Panel
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Extensions.SystemGraphics


Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2


    ''' <summary>
    ''' Backing field for PointMarker; while it is Nothing, DrawPointMarkerCrosshair draws nothing.
    ''' </summary>
    Private _riPointMarker As Point3

    ''' <summary>
    ''' Created only inside CreateDisplayOptions, so it stays Nothing until the menu is built; the
    ''' RingSet setter checks for that.
    ''' </summary>
    Private _barManualSpacing As DevComponents.DotNetBar.ButtonItem


    ''' <summary>
    ''' Returns a (title, body) pair for the object under the cursor, testing holes, then charges,
    ''' then priming points, then slots and decks, and stopping at the first match; Nothing means no
    ''' case applied and no tooltip is shown.
    ''' </summary>
    Protected Overrides Function GetTooltip(ByVal hotObject As Object) As System.Tuple(Of String, String)
        Dim hotSlot = TryCast(hotObject, Slot)

        ' The body shows the hole length and its diameter, taken as twice the radius, so a radius
        ' of 0.051 is shown as 0.102.
        Dim hotHole = TryCast(hotObject, Hole)
        If hotHole IsNot Nothing Then
            Return New System.Tuple(Of String, String)(HoleExtensions.GetId(hotHole), String.Format(My.Resources.UI_Strings.str_HoleDetail, LengthToString(hotHole.length), DiameterToString(2 * hotHole.Radius)))
        End If

        Dim hotCharge = TryCast(hotObject, Charge)
        If hotCharge IsNot Nothing Then
            hotHole = hotCharge.Hole
            ' A charge with no hole, or whose hole has no charge list, falls through the later
            ' checks, none of which match a Charge, and ends with Nothing.
            If hotHole?.Charges IsNot Nothing Then
                Dim message As String = String.Format(My.Resources.UI_Strings.str_ChargeDetail, hotCharge.Explosive.ID, DiameterToString(2 * hotCharge.Radius),
                                                         Environment.NewLine, LengthToString(hotCharge.length), MassToString(hotCharge.mass))

                Return New System.Tuple(Of String, String)(ChargeExtensions.GetId(hotCharge, True), message)
            End If
        End If

        Dim priming_point = TryCast(hotObject, PrimingPoint)
        If priming_point IsNot Nothing Then

            Dim charge_slot = priming_point.Charge?.Hole
            If charge_slot IsNot Nothing Then
                Dim id As String = priming_point.GetId(True, True)
                ' The collar distance is the charge toe's projection along the hole minus the
                ' priming point's relative position; a toe projecting at 12.0 with
                ' relativePosition 1.5 gives 10.5.
                Dim pointCollar As Double = charge_slot.getProjectionComponent(priming_point.Charge.toe) - priming_point.relativePosition
                Dim message As String = String.Format(My.Resources.UI_Strings.str_from_collar, LengthToString(pointCollar))
                Return New System.Tuple(Of String, String)(id, message)
            End If
        End If

        ' Anything that is not a usable slot goes to the deck test; a Slot lacking decks or holes
        ' also lands here, fails the deck cast and returns Nothing.
        If hotSlot Is Nothing OrElse hotSlot.Decks Is Nothing OrElse hotSlot.Holes Is Nothing Then
            Dim deck = TryCast(hotObject, SlotDeck)
            If deck IsNot Nothing AndAlso deck.Slot?.Decks IsNot Nothing AndAlso deck.Charges IsNot Nothing Then
                ' IndexOf is zero-based, so the title adds one; the second of three decks reads as
                ' 2 of 3.
                Dim index = deck.Slot.Decks.IndexOf(deck)
                ' Deck length is the toe parameter minus the collar parameter.
                Dim message As String = String.Concat(LengthToString(deck.ToeParameter - deck.CollarParameter), Environment.NewLine)
                message += String.Format(My.Resources.UI_Strings.str_charges, deck.Charges.Count.ToString(), MassToString(deck.MassOfExplosives), Environment.NewLine)
                message += String.Format(My.Resources.UI_Strings.str_primers, deck.PrimerCount.ToString())

                Return New System.Tuple(Of String, String)(
                    String.Format(My.Resources.UI_Strings.str_deck, deck.Slot.Id, (index + 1).ToString(), deck.Slot.Decks.Count.ToString()), message)
            End If

            Return Nothing
        End If

        Dim deckCount As Integer = hotSlot.Decks.Count
        ' The deck-count line appears only for more than one deck, so a single-deck slot's body
        ' starts with the hole line.
        Dim decks = If(deckCount > 1, String.Format(My.Resources.UI_Strings.str_decks, deckCount.ToString(), Environment.NewLine), String.Empty)
        decks += String.Format(My.Resources.UI_Strings.str_holes, hotSlot.Holes.Count.ToString(), LengthToString(SlotExtensions.CalculateLengthDrilled(hotSlot)), Environment.NewLine)
        decks += String.Format(My.Resources.UI_Strings.str_charges, SlotExtensions.ChargeCount(hotSlot).ToString(), MassToString(SlotExtensions.CalculateMassOfExplosives(hotSlot)), Environment.NewLine)
        decks += String.Format(My.Resources.UI_Strings.str_primers, SlotExtensions.PrimerCount(hotSlot).ToString())
        Return New System.Tuple(Of String, String)(hotSlot.Id, decks)
    End Function

    ''' <summary>
    ''' Hides every ring set except the current one and every ring entity except the current ring,
    ''' and records the entities' earlier visibility in the shared ViewPlaneState.
    ''' </summary>
    Protected Overrides Sub PanToPlane()
        For Each r As RingSet In _ringSet.Scenario.RingSets
            r.Visible = (_ringSet Is r)
        Next

        ' Each entity's visibility is recorded before it is changed in the same pass, so the list
        ' holds the values from before this call.
        Dim rev As New List(Of Tuple(Of RingEntity, Boolean))
        For Each rev_r As RingEntity In _ringSet.RingEntities
            rev.Add(New Tuple(Of RingEntity, Boolean)(rev_r, rev_r.Visible))
            rev_r.Visible = (rev_r Is _ringEntity)
        Next

        ' With light-table holes turned on, the renderer's rings ahead and behind are made visible
        ' again after the hiding above, so they are drawn alongside the current ring.
        If _global.Theme.LightTableProperties.ShowLightTableHoles Then
            If _renderer.RingsAhead IsNot Nothing AndAlso _renderer.RingsAhead.Count > 0 Then _renderer.RingsAhead.ForEach(Sub(r) r.Visible = True)
            If _renderer.RingsBehind IsNot Nothing AndAlso _renderer.RingsBehind.Count > 0 Then _renderer.RingsBehind.ForEach(Sub(r) r.Visible = True)
        End If

        Dim state As ViewPlaneState = ViewPlaneState.getInstance()
        ' Stored only when there is something to store and no earlier capture exists; a second
        ' call would otherwise record the already-hidden state in place of the first one.
        If rev.Count > 0 Then
            If state.RingEntityVisibleState Is Nothing OrElse state.RingEntityVisibleState.Count = 0 Then
                ' If there already is a saved state, we shouldn't override it here
                state.RingEntityVisibleState = rev
            End If
        End If
    End Sub


    ''' <summary>
    ''' This method handles the <b>NewSlotHoleLayout</b> event, which
    ''' is raised whenever we use a drill pattern to add a new bunch of holes to a ring.
    ''' </summary>
    ''' <param name="sender">The object raising the event</param>
    ''' <param name="e">The Event's Arguments</param>
    ''' <remarks>The pattern that we want to apply is held in <i>e.Pattern</i>.</remarks>
    Private Sub HandleNewSlot(ByVal sender As Object, ByVal e As HoleLayoutContextMenu.NewSlotHoleLayoutContextEventArgs)
        ' Without a ring entity there is no ring to add the pattern to, so the event is ignored.
        If Me._global Is Nothing OrElse _ringEntity Is Nothing Then
            Exit Sub
        End If

        _global.Actions.AddSlotToRing(Me, _ringEntity, e.Pattern)
    End Sub


    Private Sub HandleApplyToMultiple(ByVal sender As Object, ByVal e As EventArgs)
        ' Opens the apply-to-multiple form set to change the reference line position.
        ShowChildForm(New ApplyToMultipleForm(_global, ApplyToMultipleForm.AspectToChange.ReferenceLinePosition))
    End Sub


    ''' <summary>
    ''' The radius is in model units and is scaled to pixels; a radius of 2.5 at scale 4 gives 10
    ''' pixels, so the bounding box starts 10 pixels up and left of the centre and is 20 by 20.
    ''' </summary>
    Private Sub DrawPointMarkerCircle(ByVal g As Graphics, ByVal ptCentre As Point3, ByVal radius As Double)
        Dim rad As Single = CSng(radius) * _renderer.Viewport.Scale
        Dim pt = _renderer.Viewport.Model2DToScreen(_renderer.To2d(ptCentre))

        ' Pens.Green is a shared system pen, so it is not wrapped in Using.
        g.DrawSafeEllipse(Pens.Green, pt.X - rad, pt.Y - rad, 2 * rad, 2 * rad)
    End Sub

    ''' <summary>
    ''' Use this property to set the <i>PointMarker</i>, which is a <see cref="Geometry.Point3">Point3</see> that is
    ''' marked with a crosshair in the view.
    ''' </summary>
    ''' <value>If you want to remove the Point Marker, set the value of the <i>PointMarker</i> to Nothing.</value>
    Public Property PointMarker() As Point3
        Get
            Return _riPointMarker
        End Get
        Set
            _riPointMarker = Value
        End Set
    End Property

    ''' <summary>
    ''' The crosshair arms run 6 pixels each side of the marker, a fixed 12-pixel cross at any zoom
    ''' level.
    ''' </summary>
    Private Sub DrawPointMarkerCrosshair(ByVal g As Graphics)
        If PointMarker Is Nothing OrElse g Is Nothing Then Exit Sub

        Using pen As New Pen(Color.Red)
            Dim pt = _renderer.Viewport.Model2DToScreen(_renderer.To2d(PointMarker))

            g.DrawSafeLine(pen, pt.X, pt.Y + 6, pt.X, pt.Y - 6)
            g.DrawSafeLine(pen, pt.X - 6, pt.Y, pt.X + 6, pt.Y)
        End Using
    End Sub

    ''' <summary>
    ''' Works like the other overload but takes the pen colour from the caller; the pen it creates
    ''' is disposed by the Using block.
    ''' </summary>
    Private Sub DrawPointMarkerCircle(ByVal g As Graphics, ByVal ptCentre As Point3, ByVal radius As Double, ByVal penColor As Color)
        Dim rad As Single = CSng(radius) * _renderer.Viewport.Scale
        Dim pt = _renderer.Viewport.Model2DToScreen(_renderer.To2d(ptCentre))

        Using MyPen = New Pen(penColor)
            g.DrawSafeEllipse(MyPen, pt.X - rad, pt.Y - rad, 2 * rad, 2 * rad)
        End Using
    End Sub

    ''' <summary>
    ''' Builds the holes, charges and primers selection buttons in a container, then adds the
    ''' display-options menu.
    ''' </summary>
    Public Sub CreateHoleLayoutControlButtons()
        holesButton = New DevComponents.DotNetBar.ButtonItem()
        chargesButton = New DevComponents.DotNetBar.ButtonItem()
        primersButton = New DevComponents.DotNetBar.ButtonItem()
        selectionButtonsContainer = New DevComponents.DotNetBar.ItemContainer()
        selectionButtonsContainer.BackgroundStyle.BackColor = Color.Transparent
        selectionButtonsContainer.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {holesButton, chargesButton, primersButton})
        ' Inserting at index 0 puts the selection buttons ahead of the items Bar1 already holds.
        Me.Bar1.Items.Add(selectionButtonsContainer, 0)

        holesButton.Image = My.Resources.Resources.drill_select_16x15
        ' All three buttons share HandleSelectItem, which receives the clicked button as sender.
        AddHandler holesButton.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(holesButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Hole_Select, String.Empty, My.Resources.UI_Strings.str_Select_holes_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        chargesButton.Image = My.Resources.Resources.charge_select_16x15
        AddHandler chargesButton.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(chargesButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Charge_Select, String.Empty, My.Resources.UI_Strings.str_Select_charges_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        primersButton.Image = My.Resources.Resources.primer_select_16x15
        AddHandler primersButton.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(primersButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Primer_Select, String.Empty, My.Resources.UI_Strings.str_Select_priming_points_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        ' Hole selection is the mode checked at start-up.
        holesButton.Checked = True

        Dim displayOptions = CreateDisplayOptions()
        If displayOptions IsNot Nothing Then
            ' Position 3 counts from the start of Bar1, so it depends on the container added above
            ' and on the items Bar1 already holds.
            Me.Bar1.Items.Insert(3, displayOptions)
        End If
    End Sub

    Public Overrides Property RingSet As RingSet
        Get
            Return MyBase.RingSet
        End Get
        Set
            MyBase.RingSet = Value
            ' These items exist only after CreateDisplayOptions has run, so each is checked for
            ' Nothing before its state is set.
            If displaySettingsItem IsNot Nothing Then displaySettingsItem.Enabled = Value IsNot Nothing
            If cellPlaneItem IsNot Nothing Then cellPlaneItem.Enabled = Value IsNot Nothing
            If elevationGridItem IsNot Nothing Then elevationGridItem.Enabled = Value IsNot Nothing
            If _barManualSpacing Is Nothing Then Exit Property

            ' Manual spacing also needs AllowEdit, unlike the other items, which only need a ring
            ' set.
            _barManualSpacing.Enabled = Value IsNot Nothing AndAlso AllowEdit
        End Set
    End Property

    ''' <summary>
    ''' Builds the display-options drop-down and returns it; it also creates the menu items that the
    ''' RingSet setter updates.
    ''' </summary>
    Private Function CreateDisplayOptions() As DevComponents.DotNetBar.ButtonItem
        Dim showGrid As Boolean
        ' showGrid stays False unless the full chain down to the active ring set exists; it is
        ' read from the global active ring set, not from _ringSet.
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso
                _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            Dim grid = _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.RingViewDisplaySettings.GridDisplaySettings
            showGrid = grid.ShowGridLines
        End If

        elevationGridItem = New DevComponents.DotNetBar.ButtonItem()
        optionsButton = New DevComponents.DotNetBar.ButtonItem()

        optionsButton.Image = My.Resources.Resources.settings_options_16x16
        optionsButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        optionsButton.AutoExpandOnClick = True
        SuperTooltip1.SetSuperTooltip(optionsButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Control_Display_Options, String.Empty, My.Resources.UI_Strings.str_Control_various_display_options, My.Resources.Resources.settings_options_40x40, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))

        circleOverlaysItem = New DevComponents.DotNetBar.ButtonItem()
        circleOverlaysItem.AutoCheckOnClick = True
        circleOverlaysItem.Text = My.Resources.UI_Strings.str_Show_Toe_Circles
        AddHandler circleOverlaysItem.Click, AddressOf CircleOverlaysItem_Click

        cellPlaneItem = New DevComponents.DotNetBar.ButtonItem()
        cellPlaneItem.Checked = showGrid
        cellPlaneItem.AutoCheckOnClick = True
        cellPlaneItem.Text = My.Resources.UI_Strings.str_Show_Grid
        ' This is only the starting state; the RingSet setter updates it when the ring set
        ' changes.
        cellPlaneItem.Enabled = _ringSet IsNot Nothing
        AddHandler cellPlaneItem.Click, AddressOf CellPlaneItem_Click

        _barManualSpacing = New DevComponents.DotNetBar.ButtonItem()
        _barManualSpacing.Text = My.Resources.UI_Strings.str_Set_Collar_and_Toe_Spacing_Manually
        _barManualSpacing.Enabled = _ringSet IsNot Nothing
        AddHandler _barManualSpacing.Click, AddressOf ToePositionItem_Click

        referenceLineItem = New DevComponents.DotNetBar.ButtonItem()
        referenceLineItem.AutoCheckOnClick = True
        referenceLineItem.Text = My.Resources.UI_Strings.str_Show_Display_Guides
        referenceLineItem.Image = My.Resources.Resources.show_guides_16x16
        AddHandler referenceLineItem.Click, AddressOf HandleShowDisplayGuides

        elevationGridItem.AutoCheckOnClick = True
        elevationGridItem.Text = My.Resources.UI_Strings.str_Show_Elevation
        elevationGridItem.Enabled = _ringSet IsNot Nothing
        AddHandler elevationGridItem.Click, AddressOf HoleLayoutGridItem_Click

        viewPlaneItem = New DevComponents.DotNetBar.ButtonItem()
        viewPlaneItem.Text = My.Resources.UI_Strings.str_Align_View
        viewPlaneItem.Image = My.Resources.Resources.eye_16x16
        AddHandler viewPlaneItem.Click, AddressOf ViewPlaneItem_Click

        displaySettingsItem = New DevComponents.DotNetBar.ButtonItem()
        displaySettingsItem.Text = My.Resources.UI_Strings.str_Display_Settings
        displaySettingsItem.Image = My.Resources.Resources.settings_options_16x16
        displaySettingsItem.Enabled = _ringSet IsNot Nothing
        AddHandler displaySettingsItem.Click, AddressOf RingVisualizationMenu_Click

        AddHandler optionsButton.PopupShowing, AddressOf Grid_GotFocus

        optionsButton.SubItems.Add(referenceLineItem)
        optionsButton.SubItems.Add(circleOverlaysItem)

        ' The elevation item is always created, so the RingSet setter can update it, but it is
        ' only added to the menu when ShowScaleButton is set.
        If ShowScaleButton Then
            optionsButton.SubItems.Add(elevationGridItem)
        End If

        ' BeginGroup draws a separator above the item, so it only shows when the item is in the
        ' menu.
        elevationGridItem.BeginGroup = True

        optionsButton.SubItems.Add(cellPlaneItem)
        _barManualSpacing.BeginGroup = True
        optionsButton.SubItems.Add(_barManualSpacing)

        If ShowViewIn3DButton Then
            optionsButton.SubItems.Add(viewPlaneItem)
        End If

        displaySettingsItem.BeginGroup = True
        optionsButton.SubItems.Add(displaySettingsItem)

        ' The shown code always returns the button, never Nothing.
        Return optionsButton
    End Function

    Private _adjacentRingSettings As AdjacentRingsDisplaySettings

    Public Property AdjacentRingsSettings As AdjacentRingsDisplaySettings
        Get
            Return _adjacentRingSettings
        End Get
        Set
            ' An equal value skips everything, including the repaint and the change notification.
            If _adjacentRingSettings IsNot Nothing AndAlso _adjacentRingSettings.Equals(Value) Then Exit Property

            _adjacentRingSettings = Value

            If _renderer IsNot Nothing Then
                _renderer.AdjacentRingSettings = _adjacentRingSettings
                If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing Then
                    ' When the settings are cleared to Nothing, the renderer receives Nothing, but
                    ' _adjacentRings keeps the last list it found.
                    If _adjacentRingSettings IsNot Nothing Then
                        _adjacentRings = FindAdjacentRings(_ringEntity, _global.ActiveProject.ActiveScenario.RingSets,
                                                           _adjacentRingSettings.AdjacentRingTolerance)

                        _renderer.AdjacentRings = _adjacentRings
                    End If
                End If
            End If
            ' The repaint and notification run for any changed value, even without a renderer.
            Invalidate()
            OnPropertyChanged(NameOf(AdjacentRingsSettings))
        End Set
    End Property

    ''' <summary>
    ''' Returns the rings of adjacent_stope whose planes cross the stope's reference line at a point
    ''' within maximum_distance of the given ring's plane.
    ''' </summary>
    Public Shared Function FindAdjacentRings(ring As RingEntity, adjacent_stope As RingSet, maximum_distance As Double) as List(Of RingEntity)
        If ring Is Nothing Then Return Nothing
        ' A missing ring or an empty stope gives Nothing, not an empty list, so callers must check
        ' for both.
        If adjacent_stope Is Nothing OrElse adjacent_stope.RingEntities Is Nothing OrElse adjacent_stope.RingEntities.Count = 0 Then Return Nothing

        ' A missing reference line or a negative tolerance raises an exception instead of
        ' returning a result.
        If adjacent_stope.ReferenceLine Is Nothing Then Throw New NullReferenceException(String.Format("Adjacent Stope {0} does not have a Reference Line set.", adjacent_stope.ID))
        If maximum_distance < 0 Then Throw New ArgumentException("maximum_distance needs to be zero or positive")

        Dim adjacent_rings = New List(Of RingEntity)

        For Each r In adjacent_stope.RingEntities
            If r.Ring Is Nothing Then Continue For

            ' The reference line is cast to PiecewiseLinearPath3 and intersected with each
            ' candidate ring's plane; a ring with no intersection point is skipped.
            Dim p As Point3 = CType(adjacent_stope.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(r.Ring.plane)
            ' With a tolerance of 5, an intersection 3.2 from the given ring's plane is kept and
            ' one 7 away is dropped; a tolerance of 0 keeps only points lying on the plane itself.
            If p IsNot Nothing AndAlso ring.Ring.plane.distanceTo(p) <= maximum_distance Then adjacent_rings.Add(r)
        Next
        Return adjacent_rings
    End Function

End Class
