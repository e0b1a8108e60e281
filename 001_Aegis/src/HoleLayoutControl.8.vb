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

    Private _riRingRenderer As RingRenderer2D
    Private _refRingEntity As RingEntity
    Private _barDrill As DevComponents.DotNetBar.ButtonItem
    Private _barSelectCharge As DevComponents.DotNetBar.ButtonItem
    Private _barSelectPrimer As DevComponents.DotNetBar.ButtonItem
    Private _cnGroupDrillSelection As DevComponents.DotNetBar.ItemContainer
    Private _barDisplayOptions As DevComponents.DotNetBar.ButtonItem

    Private _riPointMarker As Point3

    Private _barShowToeCircles As DevComponents.DotNetBar.ButtonItem
    Private _barGridLines As DevComponents.DotNetBar.ButtonItem
    Private _barManualSpacing As DevComponents.DotNetBar.ButtonItem
    Private _barShowDisplayGuides As DevComponents.DotNetBar.ButtonItem
    Private _barShowElevation As DevComponents.DotNetBar.ButtonItem
    Private _barAlignView As DevComponents.DotNetBar.ButtonItem
    Private _barDisplaySettings As DevComponents.DotNetBar.ButtonItem


    ''' <summary>
    ''' Builds the title and body for the hovered object, trying hole, charge, priming point,
    ''' then slot or deck in that order. Returns Nothing when the object is none of these.
    ''' </summary>
    Protected Overrides Function GetTooltip(ByVal hotObject As Object) As System.Tuple(Of String, String)
        Dim hotSlot = TryCast(hotObject, Slot)

        Dim hotHole = TryCast(hotObject, Hole)
        If hotHole IsNot Nothing Then
            ' Diameter is twice the radius, so a radius of 0.051 shows as 0.102.
            Return New System.Tuple(Of String, String)(HoleExtensions.GetId(hotHole), String.Format(UIStrings.str_HoleDetail, LengthToString(hotHole.length), DiameterToString(2 * hotHole.Radius)))
        End If

        Dim hotCharge = TryCast(hotObject, Charge)
        If hotCharge IsNot Nothing Then
            hotHole = hotCharge.Hole
            ' A charge whose hole or hole charges are missing gets no charge tooltip. It falls
            ' through to the later checks, which end in Nothing.
            If hotHole?.Charges IsNot Nothing Then
                Dim message As String = String.Format(UIStrings.str_ChargeDetail, hotCharge.Explosive.ID, DiameterToString(2 * hotCharge.Radius),
                                                         Environment.NewLine, LengthToString(hotCharge.length), MassToString(hotCharge.mass))

                Return New System.Tuple(Of String, String)(ChargeExtensions.GetId(hotCharge, True), message)
            End If
        End If

        Dim priming_point = TryCast(hotObject, PrimingPoint)
        If priming_point IsNot Nothing Then

            Dim charge_slot = priming_point.Charge?.Hole
            If charge_slot IsNot Nothing Then
                Dim id As String = PrimingPointExtensions.GetId(priming_point, True, True)
                ' This is the primer's distance from the collar: the charge toe projected
                ' along the hole, less the primer's relative position. A toe at 14.0 and a
                ' position of 2.5 give 11.5.
                Dim pointCollar As Double = charge_slot.getProjectionComponent(priming_point.Charge.toe) - priming_point.relativePosition
                Dim message As String = String.Format(My.Resources.UI_Strings.str_from_collar, LengthToString(pointCollar))
                Return New System.Tuple(Of String, String)(id, message)
            End If
        End If

        ' A slot lacking decks or holes is handled like a non-slot, so only the deck tooltip
        ' can still apply.
        If hotSlot Is Nothing OrElse hotSlot.Decks Is Nothing OrElse hotSlot.Holes Is Nothing Then
            Dim deck = TryCast(hotObject, SlotDeck)
            If deck IsNot Nothing AndAlso deck.Slot?.Decks IsNot Nothing AndAlso deck.Charges IsNot Nothing Then
                ' IndexOf is zero-based and the label is one-based, so the second of three
                ' decks reads 2 of 3. A deck missing from its slot's list shows as 0.
                Dim index = deck.Slot.Decks.IndexOf(deck)
                ' Deck length is toe parameter minus collar parameter, so 9.0 and 3.0 give
                ' 6.0.
                Dim message As String = String.Concat(LengthToString(deck.ToeParameter - deck.CollarParameter), Environment.NewLine)
                message += String.Format(My.Resources.UI_Strings.str_charges, deck.Charges.Count.ToString(), MassToString(deck.MassOfExplosives), Environment.NewLine)
                message += String.Format(My.Resources.UI_Strings.str_primers, deck.PrimerCount.ToString())

                Return New System.Tuple(Of String, String)(
                    String.Format(My.Resources.UI_Strings.str_deck, deck.Slot.Id, (index + 1).ToString(), deck.Slot.Decks.Count.ToString()), message)
            End If

            Return Nothing
        End If

        Dim deckCount As Integer = hotSlot.Decks.Count
        ' The deck count line appears only for two or more decks. A single-deck slot starts
        ' with the hole line.
        Dim decks = If(deckCount > 1, String.Format(My.Resources.UI_Strings.str_decks, deckCount.ToString(), Environment.NewLine), String.Empty)
        decks += String.Format(My.Resources.UI_Strings.str_holes, hotSlot.Holes.Count.ToString(), LengthToString(SlotExtensions.CalculateLengthDrilled(hotSlot)), Environment.NewLine)
        decks += String.Format(My.Resources.UI_Strings.str_charges, SlotExtensions.ChargeCount(hotSlot).ToString(), MassToString(SlotExtensions.CalculateMassOfExplosives(hotSlot)), Environment.NewLine)
        decks += String.Format(My.Resources.UI_Strings.str_primers, SlotExtensions.PrimerCount(hotSlot).ToString())
        Return New System.Tuple(Of String, String)(hotSlot.Id, decks)
    End Function

    ''' <summary>
    ''' Hides every other ring set and every ring except the reference ring. Light-table
    ''' neighbours are then shown if the theme asks for them.
    ''' </summary>
    Protected Overrides Sub PanToPlane()
        For Each r As RingSet In _ringSet.Scenario.RingSets
            r.Visible = (_ringSet Is r)
        Next

        ' Each ring's visibility is recorded before the loop overwrites it, so the saved list
        ' holds what was shown before panning.
        Dim rev As New List(Of Tuple(Of RingEntity, Boolean))
        For Each rev_r As RingEntity In _ringSet.RingEntities
            rev.Add(New Tuple(Of RingEntity, Boolean)(rev_r, rev_r.Visible))
            rev_r.Visible = (rev_r Is _refRingEntity)
        Next

        ' This runs after the hiding loop, so rings ahead and behind stay visible even though
        ' they are not the reference ring.
        If _global.Theme.LightTableProperties.ShowLightTableHoles Then
            If _riRingRenderer.RingsAhead IsNot Nothing AndAlso _riRingRenderer.RingsAhead.Count > 0 Then _riRingRenderer.RingsAhead.ForEach(Sub(r) r.Visible = True)
            If _riRingRenderer.RingsBehind IsNot Nothing AndAlso _riRingRenderer.RingsBehind.Count > 0 Then _riRingRenderer.RingsBehind.ForEach(Sub(r) r.Visible = True)
        End If

        Dim state As ViewPlaneState = ViewPlaneState.getInstance()
        ' A ring set with no rings leaves the saved state untouched.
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
        ' Without a global context or a reference ring there is no ring to add the pattern to,
        ' so the event is ignored.
        If Me._global Is Nothing OrElse _refRingEntity Is Nothing Then
            Exit Sub
        End If

        _global.Actions.AddSlotToRing(Me, _refRingEntity, e.Pattern)
    End Sub


    Private Sub HandleApplyToMultiple(ByVal sender As Object, ByVal e As EventArgs)
        ShowChildForm(New ApplyToMultipleForm(_global, ApplyToMultipleForm.AspectToChange.ReferenceLinePosition))
    End Sub


    Private Sub DrawPointMarkerCircle(ByVal g As Graphics, ByVal ptCentre As Point3, ByVal radius As Double)
        ' Radius is in model units. Multiplying by the viewport scale gives pixels, so 0.5 at
        ' scale 40 is 20 px.
        Dim rad As Single = CSng(radius) * _riRingRenderer.Viewport.Scale
        Dim pt = _riRingRenderer.Viewport.Model2DToScreen(_riRingRenderer.To2d(ptCentre))

        ' The ellipse is given by its bounding box: the corner sits one radius up and left of
        ' the centre, and the box is two radii wide. Pens.Green is a shared stock pen and is
        ' not disposed here.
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

    Private Sub DrawPointMarkerCrosshair(ByVal g As Graphics)
        ' Nothing is drawn when no marker is set, so setting PointMarker to Nothing hides the
        ' crosshair.
        If PointMarker Is Nothing OrElse g Is Nothing Then Exit Sub

        Using pen As New Pen(Color.Red)
            Dim pt = _riRingRenderer.Viewport.Model2DToScreen(_riRingRenderer.To2d(PointMarker))

            ' The arms are fixed at 6 pixels in screen space, so the crosshair keeps its size
            ' at any zoom.
            g.DrawSafeLine(pen, pt.X, pt.Y + 6, pt.X, pt.Y - 6)
            g.DrawSafeLine(pen, pt.X - 6, pt.Y, pt.X + 6, pt.Y)
        End Using
    End Sub

    Private Sub DrawPointMarkerCircle(ByVal g As Graphics, ByVal ptCentre As Point3, ByVal radius As Double, ByVal penColor As Color)
        Dim rad As Single = CSng(radius) * _riRingRenderer.Viewport.Scale
        Dim pt = _riRingRenderer.Viewport.Model2DToScreen(_riRingRenderer.To2d(ptCentre))

        ' Unlike the overload above, this pen is created on each call and disposed after
        ' drawing.
        Using MyPen = New Pen(penColor)
            g.DrawSafeEllipse(MyPen, pt.X - rad, pt.Y - rad, 2 * rad, 2 * rad)
        End Using
    End Sub

    ''' <summary>
    ''' Builds the hole, charge and primer selection group and the display options menu on Bar1.
    ''' </summary>
    Public Sub CreateHoleLayoutControlButtons()
        _barDrill = New DevComponents.DotNetBar.ButtonItem()
        _barSelectCharge = New DevComponents.DotNetBar.ButtonItem()
        _barSelectPrimer = New DevComponents.DotNetBar.ButtonItem()
        _cnGroupDrillSelection = New DevComponents.DotNetBar.ItemContainer()
        _cnGroupDrillSelection.BackgroundStyle.BackColor = Color.Transparent
        _cnGroupDrillSelection.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {_barDrill, _barSelectCharge, _barSelectPrimer})
        ' Inserting at index 0 puts the selection group first in the bar.
        Me.Bar1.Items.Add(_cnGroupDrillSelection, 0)

        _barDrill.Image = My.Resources.aegis_icons.drill_select_16x15
        ' All three buttons share HandleSelectItem, which receives the clicked button as
        ' sender.
        AddHandler _barDrill.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(_barDrill, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Hole_Select, String.Empty, My.Resources.UI_Strings.str_Select_holes_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        _barSelectCharge.Image = My.Resources.aegis_icons.charge_select_16x15
        AddHandler _barSelectCharge.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(_barSelectCharge, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Charge_Select, String.Empty, My.Resources.UI_Strings.str_Select_charges_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        _barSelectPrimer.Image = My.Resources.aegis_icons.primer_select_16x15
        AddHandler _barSelectPrimer.Click, AddressOf HandleSelectItem
        SuperTooltip1.SetSuperTooltip(_barSelectPrimer, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Primer_Select, String.Empty, My.Resources.UI_Strings.str_Select_priming_points_for_editing, Nothing, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))
        ' Hole selection is the initial mode.
        _barDrill.Checked = True

        Dim displayOptions = CreateDisplayOptions()
        If displayOptions IsNot Nothing Then
            ' Index 3 counts the items already on Bar1 after the group went in at 0. Changing
            ' the bar's items moves this menu.
            Me.Bar1.Items.Insert(3, displayOptions)
        End If
    End Sub

    Public Overrides Property RingSet As RingSet
        Get
            Return MyBase.RingSet
        End Get
        Set
            MyBase.RingSet = Value
            ' These buttons exist only after CreateDisplayOptions has run, hence the null
            ' checks. Without a ring set they are disabled.
            If _barDisplaySettings IsNot Nothing Then _barDisplaySettings.Enabled = Value IsNot Nothing
            If _barGridLines IsNot Nothing Then _barGridLines.Enabled = Value IsNot Nothing
            If _barShowElevation IsNot Nothing Then _barShowElevation.Enabled = Value IsNot Nothing
            If _barManualSpacing Is Nothing Then Exit Property

            ' Manual spacing also needs AllowEdit.
            _barManualSpacing.Enabled = Value IsNot Nothing AndAlso AllowEdit
        End Set
    End Property

    Private Function CreateDisplayOptions() As DevComponents.DotNetBar.ButtonItem
        ' showGrid stays False when there is no active project, scenario or ring set.
        Dim showGrid As Boolean
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso
                _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            Dim grid = _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.RingViewDisplaySettings.GridDisplaySettings
            showGrid = grid.ShowGridLines
        End If

        ' BeginGroup is set on this button further down even when ShowScaleButton keeps it out
        ' of the menu.
        _barShowElevation = New DevComponents.DotNetBar.ButtonItem()
        _barDisplayOptions = New DevComponents.DotNetBar.ButtonItem()

        _barDisplayOptions.Image = My.Resources.aegis_icons.settings_options_16x16
        _barDisplayOptions.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        _barDisplayOptions.AutoExpandOnClick = True
        SuperTooltip1.SetSuperTooltip(_barDisplayOptions, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Control_Display_Options, String.Empty, My.Resources.UI_Strings.str_Control_various_display_options, My.Resources.aegis_icons.settings_options_40x40, Nothing, CType(16, DevComponents.DotNetBar.eTooltipColor)))

        _barShowToeCircles = New DevComponents.DotNetBar.ButtonItem()
        _barShowToeCircles.AutoCheckOnClick = True
        _barShowToeCircles.Text = My.Resources.UI_Strings.str_Show_Toe_Circles
        AddHandler _barShowToeCircles.Click, AddressOf HandleShowToeCircles

        _barGridLines = New DevComponents.DotNetBar.ButtonItem()
        _barGridLines.Checked = showGrid
        _barGridLines.AutoCheckOnClick = True
        _barGridLines.Text = My.Resources.UI_Strings.str_Show_Grid
        _barGridLines.Enabled = _ringSet IsNot Nothing
        AddHandler _barGridLines.Click, AddressOf HandleSetGridVisibility

        _barManualSpacing = New DevComponents.DotNetBar.ButtonItem()
        _barManualSpacing.Text = My.Resources.UI_Strings.str_Set_Collar_and_Toe_Spacing_Manually
        _barManualSpacing.Enabled = _ringSet IsNot Nothing
        AddHandler _barManualSpacing.Click, AddressOf HandleManualSpacing

        _barShowDisplayGuides = New DevComponents.DotNetBar.ButtonItem()
        _barShowDisplayGuides.AutoCheckOnClick = True
        _barShowDisplayGuides.Text = My.Resources.UI_Strings.str_Show_Display_Guides
        _barShowDisplayGuides.Image = My.Resources.aegis_icons.show_guides_16x16
        AddHandler _barShowDisplayGuides.Click, AddressOf HandleShowDisplayGuides

        _barShowElevation.AutoCheckOnClick = True
        _barShowElevation.Text = My.Resources.UI_Strings.str_Show_Elevation
        _barShowElevation.Enabled = _ringSet IsNot Nothing
        AddHandler _barShowElevation.Click, AddressOf HandleShowElevation

        _barAlignView = New DevComponents.DotNetBar.ButtonItem()
        _barAlignView.Text = My.Resources.UI_Strings.str_Align_View
        _barAlignView.Image = My.Resources.aegis_icons.eye_16x16
        AddHandler _barAlignView.Click, AddressOf HandleAlignView

        _barDisplaySettings = New DevComponents.DotNetBar.ButtonItem()
        _barDisplaySettings.Text = My.Resources.UI_Strings.str_Display_Settings
        _barDisplaySettings.Image = My.Resources.aegis_icons.settings_options_16x16
        _barDisplaySettings.Enabled = _ringSet IsNot Nothing
        AddHandler _barDisplaySettings.Click, AddressOf HandleDisplaySettings

        AddHandler _barDisplayOptions.PopupShowing, AddressOf HandleDisplayOptionsPopupShowing

        ' The order of these Add calls is the order of the menu entries.
        _barDisplayOptions.SubItems.Add(_barShowDisplayGuides)
        _barDisplayOptions.SubItems.Add(_barShowToeCircles)

        ' The Elevation and Align View entries are added only when ShowScaleButton and
        ' ShowViewIn3DButton are set.
        If ShowScaleButton Then
            _barDisplayOptions.SubItems.Add(_barShowElevation)
        End If

        _barShowElevation.BeginGroup = True

        _barDisplayOptions.SubItems.Add(_barGridLines)
        _barManualSpacing.BeginGroup = True
        _barDisplayOptions.SubItems.Add(_barManualSpacing)

        If ShowViewIn3DButton Then
            _barDisplayOptions.SubItems.Add(_barAlignView)
        End If

        _barDisplaySettings.BeginGroup = True
        _barDisplayOptions.SubItems.Add(_barDisplaySettings)

        Return _barDisplayOptions
    End Function

    Private _adjacentRingSettings As AdjacentRingsDisplaySettings

    Public Property AdjacentRingsSettings As AdjacentRingsDisplaySettings
        Get
            Return _adjacentRingSettings
        End Get
        Set
            ' An equal value exits early, so no adjacent-ring search, repaint or change
            ' notification runs.
            If _adjacentRingSettings IsNot Nothing AndAlso _adjacentRingSettings.Equals(Value) Then Exit Property

            _adjacentRingSettings = Value

            If _riRingRenderer IsNot Nothing Then
                _riRingRenderer.AdjacentRingSettings = _adjacentRingSettings
                If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing Then
                    ' Setting Nothing clears the renderer's settings but leaves the previous
                    ' adjacent ring list in place.
                    If _adjacentRingSettings IsNot Nothing Then
                        _adjacentRings = FindAdjacentRings(_refRingEntity, _global.ActiveProject.ActiveScenario.RingSets,
                                                           _adjacentRingSettings.AdjacentRingTolerance)

                        _riRingRenderer.AdjacentRings = _adjacentRings
                    End If
                End If
            End If
            ' Repaint and notification run for any changed value, even when no renderer exists
            ' yet.
            Invalidate()
            OnPropertyChanged(NameOf(AdjacentRingsSettings))
        End Set
    End Property

    ''' <summary>
    ''' Returns the rings of adjacent_stope whose plane meets the stope's reference line at a
    ''' point within maximum_distance of ring's plane. Returns Nothing when ring is Nothing or
    ''' the stope has no rings, but an empty list when none is close enough.
    ''' </summary>
    Public Shared Function FindAdjacentRings(ring As RingEntity, adjacent_stope As RingSet, maximum_distance As Double) as List(Of RingEntity)
        If ring Is Nothing Then Return Nothing
        If adjacent_stope Is Nothing OrElse adjacent_stope.RingEntities Is Nothing OrElse adjacent_stope.RingEntities.Count = 0 Then Return Nothing

        ' A missing reference line throws instead of returning Nothing. A negative distance
        ' throws ArgumentException.
        If adjacent_stope.ReferenceLine Is Nothing Then Throw New NullReferenceException(String.Format("Adjacent Stope {0} does not have a Reference Line set.", adjacent_stope.ID))
        If maximum_distance < 0 Then Throw New ArgumentException("maximum_distance needs to be zero or positive")

        Dim adjacent_rings = New List(Of RingEntity)

        For Each r In adjacent_stope.RingEntities
            ' Ring entities without a ring are skipped.
            If r.Ring Is Nothing Then Continue For

            ' The reference line must be a PiecewiseLinearPath3, or the cast throws. When the
            ' line does not cross a ring's plane there is no point, and that ring is skipped.
            Dim p As Point3 = CType(adjacent_stope.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(r.Ring.plane)
            ' ring.Ring must be set. The limit is inclusive, so with a limit of 5.0 a point
            ' 5.0 away is kept. A limit of zero keeps only rings whose crossing point lies on
            ' ring's plane.
            If p IsNot Nothing AndAlso ring.Ring.plane.distanceTo(p) <= maximum_distance Then adjacent_rings.Add(r)
        Next
        Return adjacent_rings
    End Function

End Class
