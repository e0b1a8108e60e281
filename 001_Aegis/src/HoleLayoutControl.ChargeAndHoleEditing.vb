' Handles charge and hole editing in a ring's hole layout view, along with light-table theme
' styling. Context-menu handlers read their input from event arguments or from
' `_global.StringMap`, where the split dialog's values are read after it closes. They then change
' the selected ring's `Holes` or a hole's `Charges` and report the change through
' `ChargesManuallyChanged` or `HolesManuallyChanged`. The handlers share the control's
' `_ringEntity`, `_ringSet`, `_selectedRing`, `_global` and `_renderer` state. New holes are
' inserted into the ring and only then loaded, primed and named, and that order matters because
' loading and priming work on the hole's own charges.
#Region "Imports"

Imports DevExpress.LookAndFeel
Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities
Imports UU_CAD
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration
Imports CalteNor.Components
Imports UUBase.Common.Core
Imports UUBase.Common.ObjectStyles
Imports UUBase.RingGeneration.GeneratorModules
Imports Aegis.HoleLayoutContextMenu

#End Region

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

#Region "Fields"

    ''' <summary>
    ''' Hole used by `ChargeAddPrimer` as a fallback when the context menu supplies no charge; its
    ''' first charge is primed.
    ''' </summary>
    Private _activeHole As Hole
    Private _ringsAheadLineStyle As LineStyle2
    Private _ringsBehindLineStyle As LineStyle2
    Private _ringsAheadChargesLineStyle As LineStyle2

    ''' <summary>
    ''' Backing field for the shared `DebugShowReferencePoint`, so one value covers every instance
    ''' of the control.
    ''' </summary>
    Private Shared _debugShowReferencePoint As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' Gets a list of rings that are adjacent according to given maximum distance
    ''' </summary>
    Public Shared Function FindAdjacentRings(ring As RingEntity, stopes As IEnumerable(Of RingSet), maximum_distance As Double) As List(Of RingEntity)

        ' Returns Nothing, not an empty list, for a missing ring, no ring sets, or no other ring
        ' set that holds rings; callers must check for Nothing. A negative distance throws
        ' instead.
        If ring Is Nothing Then
            Return Nothing
        End If

        If stopes Is Nothing OrElse stopes.Count = 0 Then
            Return Nothing
        End If

        If maximum_distance < 0 Then
            Throw New ArgumentException(My.Resources.dist_can_not_be_lt_zero)
        End If

        Dim rs As New List(Of RingSet)
        For Each stope As RingSet In stopes
            ' The ring's own set is skipped, so only rings from other stopes are gathered; sets
            ' without rings are dropped early.
            If stope IsNot ring.RingSet AndAlso stope.RingEntities IsNot Nothing AndAlso stope.RingEntities.Count > 0 Then
                rs.Add(stope)
            End If
        Next

        If rs.Count = 0 Then
            Return Nothing
        End If

        Dim result As New List(Of RingEntity)
        For Each stope As RingSet In rs
            ' Delegates each remaining set to the per-set overload and concatenates the results.
            ' The returned list can be empty when no set yields adjacent rings.
            Dim adjacent = FindAdjacentRings(ring, stope, maximum_distance)
            If adjacent IsNot Nothing AndAlso adjacent.Count > 0 Then
                result.AddRange(adjacent)
            End If
        Next

        Return result
    End Function

    Private Sub AddChargeSplit(sender As Object, e As EventArgs)
        Using sc As New SplitCharge(_global)
            sc.ShowDialog(Me)
            ' The menu item's `Tag` must hold a `Charge`; it is cast only after OK, so cancelling
            ' never touches it.
            If sc.DialogResult = DialogResult.OK Then
                Dim charge = DirectCast(DirectCast(sender, ContextMenuItem).Tag, Charge)
                'Positions is now empty but not nothing
                Dim positions As New List(Of Double)

                If _global IsNot Nothing AndAlso _global.StringMap.ContainsKey(SplitCharge.DISTANCE_FROM_COLLAR_KEY) Then
                    Dim stringMap As String = _global.StringMap(SplitCharge.DISTANCE_FROM_COLLAR_KEY)

                    If Not String.IsNullOrEmpty(stringMap) Then

                        ' Positions are stored as a semicolon-separated list, e.g. "2.5;4" gives
                        ' [2.5, 4]. Entries that fail `Double.TryParse` (current culture) are
                        ' dropped silently rather than aborting the split.
                        Dim strSplit As String() = stringMap.Split(";"c)
                        If strSplit.Length > 0 Then
                            positions = New List(Of Double)
                            For Each str As String In strSplit
                                Dim parse As Double = 0
                                If Double.TryParse(str, parse) Then
                                    positions.Add(parse)
                                End If
                            Next
                        End If
                    End If
                End If

                Dim applyToAll As Boolean = False
                ' `applyToAll` stays False when the key is missing or its text is not a valid
                ' Boolean.
                If _global IsNot Nothing Then
                    If _global.StringMap.ContainsKey(SplitCharge.APPLY_TO_ALL_HOLES_KEY) Then
                        Boolean.TryParse(_global.StringMap(SplitCharge.APPLY_TO_ALL_HOLES_KEY), applyToAll)
                    End If
                End If

                If applyToAll Then
                    ' Applies the same position list to the first charge of every hole in the
                    ' current ring.
                    SplitAllCharges(_ringEntity, positions)
                Else
                    SplitSingleCharge(charge, positions)
                End If

            End If

        End Using
    End Sub

    Private Sub SplitAllCharges(selectedring As RingEntity, positions As List(Of Double))
        If selectedring IsNot Nothing Then
            If selectedring.Ring.Holes Is Nothing Then Return
            If selectedring.Ring.Holes.Count = 0 Then Return
            If positions Is Nothing Then Return
            If positions.Count = 0 Then Return
            ' Only the first charge of each hole is split; holes with no charges are skipped.
            ' `SplitSingleCharge` sorts the shared list in place on each call.
            For Each ho In selectedring.Ring.Holes
                If ho.Charges Is Nothing Then Continue For
                If ho.Charges.Count = 0 Then Continue For
                SplitSingleCharge(ho.Charges.First, positions)
            Next
        End If
    End Sub

    Private Sub SplitSingleCharge(charge As Charge, positions As List(Of Double))
        If charge Is Nothing Then Return
        If positions Is Nothing Then Return
        If positions.Count = 0 Then Return

        Dim ho As Hole = charge.Hole
        'Add charge to add
        Dim ch_split_to_add As List(Of Charge)

        'Our original position is measured from the collar
        If positions.Count = 0 Then positions.Add(1.0)
        Dim positionStart = ho.getProjectionComponent(charge.collar)
        Dim originalPosition = charge.toe
        Dim positionEnd = ho.getProjectionComponent(originalPosition)
        ' The default gap left before each cut is half the charge length plus the collar
        ' projection. When the dialog key exists but is unparsable, `TryParse` sets
        ' `stemmingLength` to 0.
        Dim stemmingLength = charge.length / 2 + positionStart
        If _global IsNot Nothing Then
            If _global.StringMap.ContainsKey(SplitCharge.STEMMING_LENGTH_COLLAR_KEY) Then
                Double.TryParse(_global.StringMap(SplitCharge.STEMMING_LENGTH_COLLAR_KEY), stemmingLength)
            End If
        End If
        ch_split_to_add = New List(Of Charge)
        ' Cuts must run in ascending order, because each cut splits the remainder left by the
        ' previous one.
        positions.Sort()

        Dim ch = charge

        For i As Integer = 0 To positions.Count - 1
            'Loop Through the bottom list
            Dim pos = positions(i)
            ' Only positions strictly inside the current piece's `From`–`To` range cut it;
            ' positions at or beyond either end are ignored.
            If ch.From >= pos Then Continue For
            If ch.To <= pos Then Continue For
            Dim ch_split As Charge = ch.Clone(ch.Hole)


            ' The lower piece ends `stemmingLength` short of the cut and the upper piece starts at
            ' the cut, leaving an uncharged gap. Example: `From` 2, `To` 10, positions [4, 7],
            ' stemming 1 gives pieces [2,3], [4,6] and [7,10].
            ch_split.To = pos - stemmingLength
            ch_split.BlastId = ch.BlastId
            ' Primers above the lower piece's new end are removed from it. Below, primers before
            ' the upper piece's new start are removed from it, so neither copy keeps primers
            ' outside its range.
            ch_split.primingPoints.RemoveAll(Function(x)
                                                 Return (ch_split.To < x.relativePosition)
                                             End Function)
            Dim ch_split2 As Charge = ch.Clone(ch.Hole)
            ch_split2.From = pos
            ch_split2.BlastId = ch.BlastId
            ch_split2.primingPoints.RemoveAll(Function(x)
                                                  Return (ch_split2.From > x.relativePosition)
                                              End Function)
            ' Both pieces are re-primed with the selected ring's priming parameters after their
            ' primers are trimmed.
            _ringSet.PrimingModule.PrimeCharges(New Charge() {ch_split, ch_split2}, _selectedRing.PrimingParameters)
            ch_split_to_add.Add(ch_split)
            ' Only the first piece is kept at each position; the remainder becomes the charge
            ' cut at the next position and is added after the last cut.
            ch = ch_split2

        Next
        ' If no position fell inside the charge, `ch` is still the original, the list stays empty
        ' and the hole is left unchanged.
        If ch IsNot charge Then ch_split_to_add.Add(ch)

        If ch_split_to_add.Count > 0 Then
            ' The charge must be in its hole's list; an index of -1 would make `RemoveAt` throw.
            ' The pieces then replace it and are re-sorted by position.
            Dim indexInHole = ho.Charges.IndexOf(charge)
            ho.Charges.RemoveAt(indexInHole)
            ho.Charges.AddRange(ch_split_to_add)
            ho.Charges.Sort(New ChargePositionComparer)
            ' Clears the selection because the selected charge may be the one just removed.
            _ringEntity.SelectedCharge = Nothing
            _ringEntity.ChargesManuallyChanged(ch_split_to_add)
        End If
    End Sub

    Public Property ShowCharges As Boolean
        Get
            Return _showCharges
        End Get
        Set
            ' Setting the same value returns early without raising `PropertyChanged`.
            If value = _showCharges Then Return
            _showCharges = value
            If _renderer IsNot Nothing Then
                _renderer.ShowCharges = _showCharges
            End If

            If _renderer IsNot Nothing Then
                ' One flag drives both charges and primers on the renderer.
                _renderer.ShowPrimers = _showCharges
            End If
            OnPropertyChanged("ShowCharges")
        End Set
    End Property


    Private Sub AddDrillHole(sender As Object, e As HoleLayoutContextEventArgs)
        If _ringEntity IsNot Nothing AndAlso _ringEntity.Ring IsNot Nothing Then
            Try
                Dim pr As PivotingRegion2 = _ringEntity.PivotingRegion
                Dim r As Double

                Dim adjacentHoles As IEnumerable(Of Hole)
                Dim adjacent As List(Of Hole)

                Dim newHole As Hole
                Dim index As Integer
                Dim pivot_point As Point3
                ' A ring without a pivoting region cannot receive a hole, since every branch below
                ' finds its pivot there.
                If pr Is Nothing Then
                    MessageBox.Show(My.Resources.UI_Strings.str_The_pivoting_region_for_the_ring_is, My.Resources.UI_Strings.str_Aegis_Add_Hole)
                    Return
                Else
                    newHole = Nothing
                    index = 0
                    pivot_point = Nothing
                    ' Only holes whose plane normal is parallel to the selected ring's plane count
                    ' as neighbours for placement.
                    adjacentHoles = _ringEntity.Ring.Holes.Where(Function(x) (x.getPlane().GetNormal().IsParallelTo(_selectedRing.getPlane().GetNormal())))

                End If


                If adjacentHoles.Count = 0 Then
                    ' Falls back to radius 0.1 when the ring has no drilling parameters.
                    r = 0.1
                    If _ringEntity.DrillingParameters IsNot Nothing Then
                        r = _ringEntity.DrillingParameters.HoleRadius()
                    End If

                    ' Without a reference point `newHole` stays Nothing and the method returns
                    ' below without adding anything.
                    If _ringEntity.ReferencePoint IsNot Nothing Then
                        pivot_point = pr.FindNearestPivot(New Line(_ringEntity.ReferencePoint, e.Point))
                        ' The pivoting region's boundary segments are passed as drift only when
                        ' `UsePivotingRegionAsDrift` is set; otherwise Nothing is passed.
                        newHole = _ringSet.RingGenerator.DrillHole(New Line(pivot_point, e.Point), r, _ringEntity.Ring.plane, _ringEntity.RingSet.Drill.MaximumHoleLength(), _ringEntity.DrillingParameters, If(_ringEntity.UsePivotingRegionAsDrift, _ringEntity.PivotingRegion.PlacementBoundary(_ringEntity.getPlane()).GetSegments(), Nothing))
                    End If
                ElseIf adjacentHoles.Count = 1 Then
                    Dim hole0 = adjacentHoles.First()
                    ' With one neighbour, its pivot seeds the line to the clicked point, and the
                    ' pivot nearest that line becomes the new hole's pivot.
                    Dim pivot0 = pr.FindNearestPivot(New Line(hole0.Collar, hole0.Toe))

                    pivot_point = pr.FindNearestPivot(New Line(pivot0, e.Point))
                    newHole = _ringSet.RingGenerator.DrillHole(New Line(pivot_point, e.Point), _ringEntity.Ring.Holes(0).Radius, _ringEntity.Ring.plane, _ringEntity.RingSet.Drill.MaximumHoleLength(), _ringEntity.DrillingParameters, If(_ringEntity.UsePivotingRegionAsDrift, _ringEntity.PivotingRegion.PlacementBoundary(_ringEntity.getPlane()).GetSegments(), Nothing))
                Else
                    adjacent = adjacentHoles.ToList()
                    ' Orders neighbours by distance from the click, so `adjacent(0)` and
                    ' `adjacent(1)` are the two nearest holes.
                    adjacent.Sort(Function(h1, h2) h1.Polyline.CalculateDistance(e.Point).CompareTo(h2.Polyline.CalculateDistance(e.Point)))
                    Dim projected = adjacent(0).getProjectionPoint(e.Point)

                    ' The click is projected onto the nearest hole. If that projection lies closer
                    ' to the second hole than the click does, the click is treated as outside the
                    ' pair.
                    If adjacent(1).Polyline.CalculateDistance(projected) < adjacent(1).Polyline.CalculateDistance(e.Point) Then
                        'Outside of the two nearest holes
                        Dim hole0 = adjacent.First()
                        Dim pivot0 = pr.FindNearestPivot(New Line(hole0.Collar, hole0.Toe))

                        pivot_point = pr.FindNearestPivot(New Line(pivot0, e.Point))
                        newHole = _ringSet.RingGenerator.DrillHole(New Line(pivot_point, e.Point), _ringEntity.Ring.Holes(0).Radius, _ringEntity.Ring.plane, _ringEntity.RingSet.Drill.MaximumHoleLength(), _ringEntity.DrillingParameters, If(_ringEntity.UsePivotingRegionAsDrift, _ringEntity.PivotingRegion.PlacementBoundary(_ringEntity.getPlane()).GetSegments(), Nothing))
                        ' An outside hole goes at index 0 when the nearest hole is first in the
                        ' ring, otherwise at the end.
                        If _ringEntity.Ring.Holes.IndexOf(adjacent(0)) > 0 Then
                            index = _ringEntity.Ring.Holes.Count
                        End If
                    Else
                        'Between the two nearest holes
                        Dim pivot1 = pr.FindNearestPivot(New Line(adjacent(0).Collar, adjacent(0).Toe))
                        Dim pivot2 = pr.FindNearestPivot(New Line(adjacent(1).Collar, adjacent(1).Toe))
                        ' Between two holes, the pivot is sought near the line from the midpoint
                        ' of their pivots to the click.
                        Dim midPivot = Point3.midpoint(pivot1, pivot2)

                        pivot_point = pr.FindNearestPivot(New Line(midPivot, e.Point))
                        newHole = _ringSet.RingGenerator.DrillHole(New Line(pivot_point, e.Point), adjacent(0).Radius, _ringEntity.Ring.plane, _ringEntity.RingSet.Drill.MaximumHoleLength(), _ringEntity.DrillingParameters, If(_ringEntity.UsePivotingRegionAsDrift, _ringEntity.PivotingRegion.PlacementBoundary(_ringEntity.getPlane()).GetSegments(), Nothing))
                        ' Inserting at the larger index places the new hole between the pair; e.g.
                        ' indexes 3 and 4 insert at 4.
                        index = Math.Max(_ringEntity.Ring.Holes.IndexOf(adjacent(0)), _ringEntity.Ring.Holes.IndexOf(adjacent(1)))
                    End If

                End If

                ' Failed or zero-length drilling results are discarded with no message.
                If newHole Is Nothing OrElse Not newHole.length > 0 Then
                    Return
                End If

                newHole.PivotPoint = pivot_point
                _ringEntity.ErrorData = Nothing
                _ringEntity.Ring.Holes.Insert(index, newHole)
                ' The pivot is registered on the ring only once, even if several holes share it.
                If Not _ringEntity.Ring.PivotPoints.Contains(pivot_point) Then
                    _ringEntity.Ring.PivotPoints.Add(pivot_point)
                End If

                ' Charges are loaded first because the priming call primes `newHole.Charges()`.
                _ringSet.LoadingModule.LoadSingle(newHole, _ringEntity.LoadingParameters)
                _ringSet.PrimingModule.PrimeCharges(newHole.Charges(), _ringSet.SelectedRing.PrimingParameters)
                _ringEntity.HolesManuallyChanged(New Hole() {newHole})
                ' The naming start is determined before `GetNextName` so the new hole continues
                ' the ring's sequence.
                _ringEntity.DetermineHoleNamingConventionStart()

                If _ringEntity.HoleNamingConvention IsNot Nothing Then
                    newHole.Id = _ringEntity.HoleNamingConvention.GetNextName()
                End If

                SelectedHole = newHole

            Catch ex As DrillingException
                ' Only `DrillingException` is reported to the user; any other exception
                ' propagates.
                MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Could_not_setup_drill, Environment.NewLine, ex.Message), My.Resources.UI_Strings.str_Drill_Setup_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub ChargeAddPrimer(sender As Object, e As HoleLayoutContextEventArgs)
        Dim charge As Charge = e.Charge
        Dim newPrimingPoint As Double

        'If no charge was clicked use the first charge of the hole
        If charge Is Nothing Then
            ' With no clicked charge and no active hole, or an active hole with no charges,
            ' nothing is primed.
            If _activeHole IsNot Nothing Then
                If _activeHole.Charges IsNot Nothing AndAlso _activeHole.Charges.Count > 0 Then
                    charge = _activeHole.Charges.First()
                Else
                    Return
                End If
            Else
                Return
            End If
        End If


        If charge Is Nothing Then
            'if still nothing then return
            Return
        Else
            newPrimingPoint = 0
        End If


        If e.Point Is Nothing Then
            Dim firstPrimer As Double = 0
            Dim nextPrimer As Double = 0
            Dim longestPosition As Double = 0

            ' With no click point, the primer goes in the middle of the longest gap. Gaps are
            ' measured between consecutive primers, starting from 0. Example: length 10 and
            ' primers at 2 and 6 give gaps 2 and 4, so the primer goes at 4.
            For Each primer As PrimingPoint In charge.PrimingPoints
                firstPrimer = nextPrimer
                nextPrimer = primer.relativePosition

                If nextPrimer - firstPrimer > longestPosition Then
                    longestPosition = nextPrimer - firstPrimer
                    newPrimingPoint = (firstPrimer + nextPrimer) / 2
                End If
            Next

            ' The trailing gap to the charge length wins only if strictly longer. With no primers,
            ' the result is half the charge length.
            If charge.length - nextPrimer > longestPosition Then
                newPrimingPoint = (charge.length + nextPrimer) / 2
            End If
        Else
            'Get m coordinate of the point
            newPrimingPoint = New Line(charge.toe, charge.collar).getProjectionComponentOf(e.Point)
            newPrimingPoint = Math.Max(0, Math.Min(charge.length, newPrimingPoint))
        End If

        _global.Actions.AddNewPrimingPoint(Me, _selectedRing, charge, newPrimingPoint)

    End Sub


    Private Sub AddCharge(sender As Object, e As HoleLayoutContextEventArgs)
        ' Delegates to the shared action with the clicked hole and point.
        _global.Actions.AddNewChargeAtLocation(Me, _selectedRing, e.Hole, e.Point, False)
    End Sub

    Private Sub LoadQuad(sender As Object, e As EventArgs) Handles addPlaneButton.Click
        If _ringEntity IsNot Nothing Then
            ' Adds a view quad for the current ring by its id; does nothing when no ring is
            ' loaded.
            AddViewQuadToProject(_ringEntity.Id)
        End If
    End Sub

    Public Shared Property DebugShowReferencePoint As Boolean
        Get
            Return _debugShowReferencePoint
        End Get
        Set(value As Boolean)
            _debugShowReferencePoint = value
        End Set
    End Property

    Private Sub _global_NewTheme_LightTableRingsAheadLineStyle()
        ' Each theme handler copies its style into a field, even with no renderer. It passes the
        ' style to the renderer when one exists, then invalidates the control to repaint it.
        _ringsAheadLineStyle = _global.Theme.LightTableProperties.LightTableRingsAheadLineStyle
        If _renderer IsNot Nothing Then
            _renderer.LightTableRingsAheadLineStyle = _ringsAheadLineStyle
        End If
        Me.Invalidate()
    End Sub

    Private Sub _global_NewTheme_LightTableRingsBehindLineStyle()
        _ringsBehindLineStyle = _global.Theme.LightTableProperties.LightTableRingsBehindLineStyle
        If _renderer IsNot Nothing Then
            _renderer.LightTableRingsBehindLineStyle = _ringsBehindLineStyle
        End If
        Me.Invalidate()
    End Sub

    Private Sub _global_NewTheme_LightTableRingsAheadChargesLineStyle()
        _ringsAheadChargesLineStyle = _global.Theme.LightTableProperties.LightTableRingsAheadChargesLineStyle
        If _renderer IsNot Nothing Then
            _renderer.LightTableRingsAheadChargesLineStyle = _ringsAheadChargesLineStyle
        End If
        Me.Invalidate()
    End Sub

#End Region

End Class
