' Shows one blast's charges and slot decks as a tree grouped by ring set and ring, with a timing
' bar on each row. layoutRings rebuilds the nodes and ring renderers from _scenario and pads every
' ring to the same row count. calculateTimingCosts then scans only the expanded rows to set
' timeScaleMin and timeScaleMax, and the nested TimingCell.Draw methods read these to place their
' bars. Selecting a row highlights that charge or deck in the ring drawings, and clicking a
' drawing selects the matching row. Editing a charge's text sends a new time to timingModule and
' recomputes the scale.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Extensions.SystemGraphics

Partial Public Class BlastTimingControl
	Inherits AbstractBlastControl

	''' <summary>
	''' The label column, auto-sized after each rebuild. The timing column's header text is
	''' rewritten by calculateTimingCosts to show the visible time range.
	''' </summary>
	Private CellColumn As ColumnHeader
	Private TimingCostColumn As ColumnHeader

	''' <summary>
	''' Times in seconds, multiplied by 1000 only for display. Both are rewritten on every expand,
	''' collapse, edit or rebuild. The nested TimingCell classes read them directly through their
	''' control argument.
	''' </summary>
	Private timeScaleMin As Double
	Private timeScaleMax As Double

	''' <summary>
	''' Expansion snapshot taken by refreshLayout before a rebuild. New nodes are matched by
	''' Contains against their Tag objects, so restoring works only when the scenario keeps the same
	''' RingSet and RingEntity objects.
	''' </summary>
	Private lastExpandedRingSets As List(Of RingSet)
	Private lastExpandedRingEntities As List(Of RingEntity)

	''' <summary>
	''' Must be assigned before a charge cell is edited, because CellColumn_CellEndEdit calls it
	''' without a null check.
	''' </summary>
	Public timingModule As UUBase.RingGeneration.SequencingAndTimingModule

	Public Property Blast As Blast

	''' <summary>
	''' Columns: the ring drawing, the row label (CellColumn) and the timing bars (TimingCostColumn), whose
	''' cells BlastTimingRenderer draws; the time scale follows expanding and collapsing, and an edited bar
	''' takes the typed time.
	''' </summary>
	Public Sub New()
		_ringColumn = New BlastRingColumnHeader()
		CellColumn = New ColumnHeader()
		TimingCostColumn = New ColumnHeader(My.Resources.UI_Strings.str_Timing)
		Columns.AddRange({_ringColumn, CellColumn, TimingCostColumn})
		SetSystemRenderer(New BlastTimingRenderer())
		AddHandler AfterExpand, AddressOf TimingTree_NodeExpanding
		AddHandler AfterCollapse, AddressOf TimingTree_NodeCollapsing
		AddHandler AfterCellEdit, AddressOf CellColumn_CellEndEdit
	End Sub

	''' <summary>
	''' Hidden from the designer's property grid. Assigning the current value does nothing; any
	''' other value rebuilds the whole tree.
	''' </summary>
	<Browsable(False)>
	Public Property BlastId As Integer
		Get
			Return _blastId
		End Get
		Set(ByVal value As Integer)
			If _blastId <> value Then
				_blastId = value
				layoutRings()
			End If
		End Set
	End Property

	''' <summary>
	''' The time scale covers only expanded rows, so expanding or collapsing can widen or shrink it.
	''' </summary>
	Private Sub TimingTree_NodeExpanding(e As Object, args As AdvTreeNodeEventArgs)
		calculateTimingCosts()
	End Sub

	Private Sub TimingTree_NodeCollapsing(e As Object, args As AdvTreeNodeEventArgs)
		calculateTimingCosts()
	End Sub

	''' <summary>
	''' Only the first selected node counts. A ring set, ring or spacer row clears the selection and
	''' returns before the renderers are touched. With nothing selected, both values stay Nothing,
	''' so every renderer drops its highlight.
	''' </summary>
	Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
		MyBase.OnSelectedIndexChanged(e)

		Dim selectedCharge As Charge = Nothing
		Dim selectedDeck As SlotDeck = Nothing
		If Me.SelectedNodes.Count > 0 Then
			Dim firstNode As Node = Me.SelectedNodes.Item(0)
			If TypeOf firstNode Is BlastSlotDeckRow Then
				selectedDeck = DirectCast(firstNode, BlastSlotDeckRow).SlotDeck
			ElseIf TypeOf firstNode Is BlastChargeRow Then
				selectedCharge = DirectCast(firstNode, BlastChargeRow).Charge
			Else
				Me.SelectedNodes.Clear()
				Return
			End If
		End If

		' Every renderer gets the same pair, and at most one of the two is non-Nothing.
		For Each ring2D In Me._2dRings
			ring2D.SelectedCharge = selectedCharge
			ring2D.SelectedDeck = selectedDeck
		Next

		Invalidate()
		Return
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		MyBase.OnPaint(e)
		' Turned off again after every base paint, so the horizontal scroll bar never stays shown.
		HScrollBarVisible = False
	End Sub

	''' <summary>
	''' Maps a left click on the ring drawing under the mouse to a row. _hoverRing must already be
	''' set, and a deck hit takes priority over the nearest charge. The searches walk exactly three
	''' levels (set, ring, row), which is where layoutRings puts charge and deck rows. If a deck is
	''' hit but has no row, the selection is left unchanged.
	''' </summary>
	Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)

		MyBase.OnMouseClick(e)
		Me.Invalidate()

		If e.Button <> MouseButtons.Left Then Exit Sub

		Dim clickPoint As New Point(e.X, e.Y)

		If Me._hoverRing Is Nothing Then Exit Sub

		Dim deck As SlotDeck = Me._hoverRing.GetDeckContaining(clickPoint.X, clickPoint.Y)
		If deck IsNot Nothing Then
			For Each ringSetNode As Node In Me.Nodes
				For Each ringNode As Node In ringSetNode.Nodes
					For Each rowNode As Node In ringNode.Nodes
						If TypeOf rowNode Is BlastSlotDeckRow Then
							Dim slotDeckRow As BlastSlotDeckRow = DirectCast(rowNode, BlastSlotDeckRow)
							If slotDeckRow.SlotDeck Is deck Then
								Me.SelectedNodes.Clear()
								Me.SelectedNode = slotDeckRow
								Return
							End If
						End If
					Next
				Next ringNode
			Next ringSetNode
			Return
		End If

		Dim nearestCharge As Charge = Me._hoverRing.GetChargeNearest(clickPoint.X, clickPoint.Y)
		If nearestCharge IsNot Nothing Then

			' The renderer is highlighted before the row lookup, so the drawing shows the charge
			' even if no row matches.
			Me._hoverRing.SelectedCharge = nearestCharge

			For Each ringSetNode As Node In Me.Nodes
				For Each ringNode As Node In ringSetNode.Nodes
					For Each rowNode As Node In ringNode.Nodes
						If TypeOf rowNode Is BlastChargeRow Then
							Dim chargeRow As BlastChargeRow = DirectCast(rowNode, BlastChargeRow)
							If chargeRow.Charge Is nearestCharge Then
								Me.SelectedNodes.Clear()
								Me.SelectedNode = chargeRow
								Return
							End If
						End If
					Next
				Next ringNode
			Next ringSetNode

		Else
			' A click that is near no charge clears both the tree selection and the ring
			' highlight.
			Me.SelectedNodes.Clear()
			If Me._hoverRing IsNot Nothing Then
				Me._hoverRing.SelectedCharge = Nothing
			End If
			Me.Invalidate()
		End If
	End Sub

	''' <summary>
	''' Only charge rows accept edits; any other row cancels. The text is read as milliseconds using
	''' the current culture. Text that won't parse, or a negative value, cancels the edit. Example:
	''' "25" is sent as 0.025 s. After a successful edit, the whole blast is re-sequenced, automatic
	''' timing is switched off, and the scale is rebuilt.
	''' </summary>
	Private Sub CellColumn_CellEndEdit(sender As Object, e As CellEditEventArgs)
		Dim editedCharge As Charge

		If TypeOf e.Cell.Parent Is BlastChargeRow Then
			editedCharge = DirectCast(e.Cell.Parent, BlastChargeRow).Charge
		Else
			e.Cancel = True
			Exit Sub
		End If

		Dim milliseconds As Double = Double.NaN
		Dim success = Double.TryParse(e.NewText, milliseconds)

		If success AndAlso milliseconds >= 0 Then
			timingModule.addTiming(editedCharge, Me.Blast.TimingParameters, milliseconds / 1000.0, False)
		Else
			e.Cancel = True
			Exit Sub
		End If

		timingModule.SequenceEachChargeInBlast()
		Me.Blast.AutomaticTiming = False
		calculateTimingCosts()
	End Sub

	''' <summary>
	''' Derives the visible time range. The minimum starts at +Infinity and the maximum at 0, so the
	''' maximum never drops below zero. A NaN end time is skipped. Deck rows add every charge of
	''' their deck, and those charges also have their own rows, so some are counted twice; this
	''' doesn't change a min or a max.
	''' </summary>
	Private Sub calculateTimingCosts()

		timeScaleMin = Double.PositiveInfinity
		timeScaleMax = 0.0

		For Each ringSetNode As Node In Me.Nodes
			' A row counts only when both its ring set and its ring are expanded.
			If ringSetNode.Expanded Then
				For Each ringNode As Node In ringSetNode.Nodes
					If ringNode.Expanded Then
						For Each rowNode As Node In ringNode.Nodes
							If TypeOf rowNode Is BlastChargeRow Then
								Dim chargeRow As BlastChargeRow = DirectCast(rowNode, BlastChargeRow)
								timeScaleMin = Math.Min(timeScaleMin, chargeRow.Charge.StartTime)
								Dim endTime = chargeRow.Charge.EndTime
								If Not Double.IsNaN(endTime) Then
									timeScaleMax = Math.Max(timeScaleMax, endTime)
								End If
								For Each primer In chargeRow.Charge.primingPoints
									' When primer time is NaN, charge start time is returned above
									timeScaleMax = Math.Max(timeScaleMax, primer.PrimeTime)
								Next
							End If
							If TypeOf rowNode Is BlastSlotDeckRow Then
								Dim slotDeckRow As BlastSlotDeckRow = DirectCast(rowNode, BlastSlotDeckRow)
								For Each deckCharge In slotDeckRow.SlotDeck.Charges
									timeScaleMin = Math.Min(timeScaleMin, deckCharge.StartTime)
									Dim endTime = deckCharge.EndTime
									If Not Double.IsNaN(endTime) Then
										timeScaleMax = Math.Max(timeScaleMax, endTime)
									End If

									For Each primer In deckCharge.primingPoints
										' When primer time is NaN, charge start time is returned above
										timeScaleMax = Math.Max(timeScaleMax, primer.PrimeTime)
									Next
								Next
							End If
						Next rowNode
					End If
				Next ringNode
			End If
		Next ringSetNode

		' An infinite minimum means no row was counted, so the header falls back to the plain
		' title. Otherwise, for a range of 0.012 to 0.25 s, the header shows 12 and 250 in the
		' uu_47 number format.
		If Double.IsInfinity(timeScaleMin) Then
			TimingCostColumn.Text = My.Resources.UI_Strings.str_Timing
		Else
			TimingCostColumn.Text = String.Format(My.Resources.UI_Strings.str_Timing1, (timeScaleMin * 1000.0).ToString(My.Resources.uu_47), (timeScaleMax * 1000.0).ToString(My.Resources.uu_47))
		End If

	End Sub

	''' <summary>
	''' Counts the rows a ring produces for this blast. That is one per matching hole charge, plus,
	''' for each matching deck, its matching charges and one for the deck row itself. Example: 3
	''' hole charges and one deck with 2 charges give 3 + 2 + 1 = 6. A Nothing ring gives 0.
	''' </summary>
	Private Function calculateSpacers(targetRing As Ring) As Integer

		Dim numSpacers = 0

		If targetRing IsNot Nothing Then
			For Each ringHole In targetRing.Holes
				numSpacers += ringHole.Charges.Where(Function(c) c.BlastId = _blastId).Count
			Next

			If targetRing.Slot IsNot Nothing Then
				For Each deck In targetRing.Slot.Decks.Where(Function(d) d.BlastId = _blastId)
					numSpacers += deck.Charges.Where(Function(c) c.BlastId = _blastId).Count + 1
				Next
			End If

			Return numSpacers
		Else
			Return 0
		End If
	End Function

	''' <summary>
	''' Rebuilds the tree while keeping expansion. The expanded tags are recorded, layoutRings is
	''' run, and each node whose tag was recorded is re-expanded. These are added to the set and
	''' ring that layoutRings already expands for the current selection. A disposed control is left
	''' as it is.
	''' </summary>
	Public Overrides Sub refreshLayout()

		lastExpandedRingSets = New List(Of RingSet)
		lastExpandedRingEntities = New List(Of RingEntity)

		If Not IsDisposed Then
			For Each ringSetNode As Node In Nodes
				If ringSetNode.Expanded Then
					lastExpandedRingSets.Add(DirectCast(ringSetNode.Tag, RingSet))
				End If
				For Each ringNode As Node In ringSetNode.Nodes
					If ringNode.Expanded Then
						lastExpandedRingEntities.Add(DirectCast(ringNode.Tag, RingEntity))
					End If
				Next
			Next

			Me.layoutRings()

			For Each ringSetNode As Node In Nodes
				If lastExpandedRingSets.Contains(DirectCast(ringSetNode.Tag, RingSet)) Then
					ringSetNode.Expanded = True
				End If
				For Each ringNode As Node In ringSetNode.Nodes
					If lastExpandedRingEntities.Contains(DirectCast(ringNode.Tag, RingEntity)) Then
						ringNode.Expanded = True
					End If
				Next
			Next
		End If
	End Sub

	''' <summary>
	''' Without a scenario, the old nodes stay. maxSpacers starts at 10, so every ring gets at least
	''' 10 rows. Example: if the largest ring needs 6 rows, a ring needing 6 gets 4 spacer rows; if
	''' one ring needs 14, the rest are padded to 14.
	''' </summary>
	Protected Overrides Sub layoutRings()
		If Me._scenario Is Nothing Then Return

		Dim maxSpacers = 10

		For Each currentSet In Me._scenario.RingSets
			For Each entity In currentSet.RingEntities
				maxSpacers = Math.Max(Me.calculateSpacers(entity.Ring), maxSpacers)
			Next
		Next

		' Add a temporary blast row just to get the height
		Me.Nodes.Add(New BlastBaseNode())
		Dim rowHeight = Me.Nodes.Item(0).Bounds.Height

		' Old rows and ring renderers are dropped together, so _2dRings always matches the rings
		' now shown.
		Me.Nodes.Clear()
		Me._2dRings.Clear()

		For Each currentSet In Me._scenario.RingSets
			' A set node is added at the end only if at least one of its rings has rows for this
			' blast.
			Dim setNode = New BlastRingSetRow(currentSet.ID, My.Resources.ring_collection_open_16x16, False)
			setNode.Tag = currentSet
			If ReferenceEquals(currentSet, Me._selectedRingSet) Then
				setNode.Expanded = True
			End If

			For Each entity In currentSet.RingEntities


				Dim ringOnly = entity.Ring

				Dim numSpacers = Me.calculateSpacers(ringOnly)

				' Rings with no charges or decks in this blast get neither a row nor a renderer.
				If numSpacers = 0 Then
					Continue For
				End If

				' One renderer per ring. It is kept in _2dRings so selection changes reach it, and
				' it is also handed to the ring row.
				Dim ring2D = New RingRenderer2D(entity, entity.ReferencePoint) With {
					.ShowPrimers = False,
					.ChargeScale = 5,
					.BlastId = _blastId
				}
				If Me._meshes IsNot Nothing Then
					ring2D.Meshes = Me._meshes
				End If
				Me._2dRings.Add(ring2D)
				Dim ringRow = New BlastRingRow(ringOnly.Id, My.Resources.ring_16x16, ring2D, False)

				setNode.Nodes.Add(ringRow)
				ringRow.Tag = entity

				For i = 0 To ringOnly.Holes.Count - 1
					Dim ringHole = ringOnly.Holes(i)

					' Only the hole's first charge in this blast is labelled with the hole id; its
					' later charges get an empty label.
					Dim isEmptyHole = True
					For Each holeCharge In ringHole.Charges.Where(Function(c) c.BlastId = _blastId)
						Dim id = String.Empty
						If isEmptyHole Then
							id = ringHole.Id
						End If
						Dim chargeRow = New BlastChargeRow(id, holeCharge, Me)
						isEmptyHole = False
						ringRow.Nodes.Add(chargeRow)
					Next

					' Slot decks follow the hole whose one-based position equals Slot.Index. Index
					' 3 puts them after the third hole (i = 2). On a ring that has holes, a slot
					' whose Index is outside 1..Holes.Count gets no deck rows.
					If ringOnly.Slot IsNot Nothing AndAlso
						ringOnly.Slot.Index = i + 1 Then
						For Each deck In ringOnly.Slot.Decks.Where(Function(d) d.BlastId = _blastId)
							Dim slotDeckRow = New BlastSlotDeckRow(ringOnly.Slot.Id, deck, Me)
							ringRow.Nodes.Add(slotDeckRow)

							' Deck charges are added as siblings after their deck row, not under
							' it. They are labelled with their own hole id and marked with the
							' slot image.
							For Each deckCharge In deck.Charges.Where(Function(c) c.BlastId = _blastId)
								Dim chargeRow = New BlastChargeRow(deckCharge.Hole.Id, deckCharge, Me)
								chargeRow.SetImage(My.Resources.slot_pattern_16x16)
								ringRow.Nodes.Add(chargeRow)
							Next
						Next
					End If

				Next

				' With no holes, the loop above never runs, so the decks are listed here instead.
				If ringOnly.Holes.Count = 0 AndAlso
					ringOnly.Slot IsNot Nothing Then
					For Each deck In ringOnly.Slot.Decks.Where(Function(d) d.BlastId = _blastId)
						Dim slotDeckRow = New BlastSlotDeckRow(ringOnly.Slot.Id, deck, Me)
						ringRow.Nodes.Add(slotDeckRow)
						For Each deckCharge In deck.Charges.Where(Function(c) c.BlastId = _blastId)
							Dim slotChargeRow As BlastChargeRow
							slotChargeRow = New BlastChargeRow(deckCharge.Hole.Id, deckCharge, Me)
							slotChargeRow.SetImage(My.Resources.slot_pattern_16x16)
							ringRow.Nodes.Add(slotChargeRow)
						Next
					Next
				End If

				If entity Is Me._selectedRing Then
					ringRow.Expanded = True
				End If

				' Should increase the number of spacers in each ring
				Dim count = maxSpacers - calculateSpacers(ringOnly)
				If count > 0 Then
					For i = 0 To count - 1
						Dim spacerRow = New BlastSpacerRow(Me)
						spacerRow.Tag = Me
						ringRow.Nodes.Add(spacerRow)
					Next
				End If

			Next

			If setNode.Nodes.Count > 0 Then
				Me.Nodes.Add(setNode)
			End If

		Next

		' Runs after every row exists so the label column fits the longest label. The scale is
		' recomputed because expansion was just reset.
		CellColumn.AutoSize()
		calculateTimingCosts()

	End Sub

	''' <summary>
	''' Accepts either a row or a bare Charge or SlotDeck. Any other object gets Nothing, meaning no
	''' tooltip. The result is a header and body pair.
	''' </summary>
	Protected Overrides Function getTooltip(hotObject As Object) As Tuple(Of String, String)
		Dim timingCharge As Charge = Nothing
		Dim timingdeck As SlotDeck = Nothing


		If TypeOf hotObject Is BlastChargeRow Then
			timingCharge = TryCast(hotObject, BlastChargeRow).Charge
		ElseIf TypeOf hotObject Is Charge Then
			timingCharge = DirectCast(hotObject, Charge)
		ElseIf TypeOf hotObject Is BlastSlotDeckRow Then
			timingdeck = TryCast(hotObject, BlastSlotDeckRow).SlotDeck
		ElseIf TypeOf hotObject Is SlotDeck Then
			timingdeck = DirectCast(hotObject, SlotDeck)
		Else
			Return Nothing
		End If


		If timingCharge IsNot Nothing Then

			Dim header = timingCharge.GetId(True)
			Dim bodySB As New Text.StringBuilder()

			bodySB.AppendLine(String.Format(My.Resources.UI_Strings.str_of, LengthString(timingCharge.length), timingCharge.Explosive.ID, MassString(timingCharge.mass)))
			bodySB.AppendLine(String.Format(My.Resources.UI_Strings.str_priming_points, timingCharge.primingPoints.Count.ToString()))
			' Primers are numbered from 1, and their times are shown in milliseconds.
			For i = 0 To timingCharge.primingPoints.Count - 1
				bodySB.AppendLine(String.Format("{0}: {1} ms", (i + 1).ToString(), (timingCharge.primingPoints(i).PrimeTime * 1000.0).ToString(My.Resources.uu_47)))
			Next

			Return New Tuple(Of String, String)(header, bodySB.ToString())

		ElseIf timingdeck IsNot Nothing Then

			' The deck's zero-based position is shown one-based next to the deck count; for
			' example, the second of three decks shows 2 and 3.
			Dim decknumber = timingdeck.Slot.Decks.IndexOf(timingdeck)

			' The deck length is its toe parameter minus its collar parameter.
			Dim body = LengthString(timingdeck.ToeParameter - timingdeck.CollarParameter) + Environment.NewLine
			body += String.Format(My.Resources.UI_Strings.str_charges, timingdeck.Charges.Count.ToString(), MassString(timingdeck.MassOfExplosives), System.Environment.NewLine)
			body += String.Format(My.Resources.UI_Strings.str_primers, (timingdeck.PrimerCount.ToString()))

			Return New Tuple(Of String, String)(String.Format(My.Resources.UI_Strings.str_deck, timingdeck.Slot.Id, (decknumber + 1).ToString(), timingdeck.Slot.Decks.Count.ToString()), body)

		End If

		Return Nothing
	End Function


	' Node to show a timing chart for a charge.
	Partial Public Class BlastChargeRow
		Inherits BlastBaseNode

		Private _rowCharge As Charge

		Public ReadOnly Property Charge As Charge
			Get
				Return _rowCharge
			End Get
		End Property

		''' <summary>A charge's row: the label (its hole's name on the hole's first charge), then its timing bar.</summary>
		Public Sub New(id As String, charge As Charge, control As BlastTimingControl)
			_rowCharge = charge
			Tag = charge
			Cells.Add(New Cell(id))
			Cells.Add(New TimingCell())
		End Sub

		''' <summary>
		''' Marks slot charges with the slot pattern image so they stand apart from hole charges.
		''' </summary>
		Public Sub SetImage(img As Image)
			Me.Cells.Item(1).Images.Image = img
		End Sub

		''' <summary>
		''' Draws one charge's bar against the control's shared time scale.
		''' </summary>
		Public Class TimingCell
			Inherits Cell

			''' <summary>
			''' In seconds. A range under one nanosecond is treated as nothing to draw, which also
			''' avoids dividing by zero when every visible time is the same.
			''' </summary>
			Private Const MIN_DURATION As Double = 0.000000001

			''' <summary>
			''' Maps a time t to x = (t - min) / range * (column width - 2). Example: a scale of 0
			''' to 0.1 s, a 202-pixel column, and a charge at 0.025 s lasting 0.01 s give x1 = 50
			''' and width = 20.
			''' </summary>
			Public Sub Draw(ByVal g As System.Drawing.Graphics, ByVal timingControl As BlastTimingControl)
				g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
				' Draw charge start to end:

				Dim timeScaleMin = timingControl.timeScaleMin
				Dim timeScaleRange = timingControl.timeScaleMax - timeScaleMin

				' An infinite range arises when no rows were counted and the minimum stayed
				' infinite.
				If timeScaleRange < MIN_DURATION OrElse Double.IsInfinity(timeScaleRange) Then Return
				Dim chargeRow = DirectCast(Me.Parent, BlastChargeRow)
				Dim drawnCharge = chargeRow.Charge

				Dim startTime = drawnCharge.StartTime()
				Dim x1 As Double = (((startTime - timeScaleMin)) / ((timeScaleRange))) * (Me.ColumnHeader.Bounds.Width - 2)
				Dim width As Double = drawnCharge.duration / timeScaleRange * (Me.ColumnHeader.Bounds.Width - 2)

				' Instead of an unusable bar, the cell shows the red message.
				If Double.IsNaN(width) OrElse Double.IsInfinity(width) Then
					g.DrawString(My.Resources.UI_Strings.str_Cannot_calculate_timing_chart_due_to, timingControl.Font, Brushes.Red, New PointF(Me.Bounds.X + 1, Me.Bounds.Y + 1))
					Return ' If calculation overflows do not draw
				End If

				If Double.IsNaN(x1) Then Return

				' GDI+ reports some bad drawing arguments, such as an empty gradient rectangle, as
				' OutOfMemoryException. Catching it skips the rest of this cell instead of failing
				' the paint.
				Try
					Using fillBrush = New Drawing2D.LinearGradientBrush(Me.Bounds, Color.LightGreen, Color.DarkGreen, 90.0F)
						Dim rect = New RectangleF(CSng(Me.Bounds.X + x1), CSng(Me.Bounds.Y + 1), CSng(width), CSng(Me.Bounds.Height - 4))
						g.FillRectangle(fillBrush, rect)
						Using path As New Drawing2D.GraphicsPath
							path.AddRectangle(rect)
							g.DrawPath(Pens.DarkGreen, path)
						End Using
					End Using

					' Each primer is drawn as a grey tick at its own time. The one at the charge
					' start is skipped, since the bar's left edge already marks it.
					For Each primePoint In drawnCharge.primingPoints
						' When primer time is NaN, charge start time is returned above
						If primePoint.PrimeTime = startTime Then Continue For ' Skip drawing of the first ppoint to let charge time be drawn.
						Dim x = (primePoint.PrimeTime - timeScaleMin) / (timeScaleRange) * (Me.ColumnHeader.Bounds.Width - 2)
						g.DrawSafeLine(Pens.DarkGray, Me.Bounds.X + CInt(x), Me.Bounds.Y + 1, Me.Bounds.X + CInt(x), Me.Bounds.Bottom - 3)
					Next

				Catch ex As OutOfMemoryException
				End Try

			End Sub
		End Class
	End Class

	' Node to show a timing chart for a slot.
	Partial Public Class BlastSlotDeckRow
		Inherits BlastBaseNode

		''' <summary>
		''' Holds the deck whose charges this row draws.
		''' </summary>
		Private _rowSlotDeck As SlotDeck

		Public ReadOnly Property SlotDeck As SlotDeck
			Get
				Return _rowSlotDeck
			End Get
		End Property

		''' <summary>A slot deck's row: the slot's name, then the timing bars of the deck's charges.</summary>
		Public Sub New(slotId As String, deck As SlotDeck, control As BlastTimingControl)
			_rowSlotDeck = deck
			Tag = deck
			Cells.Add(New Cell(slotId))
			Cells.Add(New TimingCell())
		End Sub

		''' <summary>
		''' Draws one bar for each charge in the deck, all on one row.
		''' </summary>
		Public Class TimingCell
			Inherits Cell

			Private Const MIN_DURATION As Double = 0.000000001

			''' <summary>
			''' Uses the same time-to-pixel mapping as the charge row, in blue. A charge whose x or
			''' width is NaN is skipped on its own. deck.Charges is not filtered by blast here.
			''' </summary>
			Public Sub Draw(ByVal g As Graphics, ByVal timingControl As BlastTimingControl)
				g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

				' Draw charge start to end:

				Dim timeScaleMin = timingControl.timeScaleMin
				Dim timeScaleRange = timingControl.timeScaleMax - timeScaleMin
				' The same one-nanosecond guard as the charge row; an infinite range fails it too
				' because it is negative.
				If timeScaleRange < MIN_DURATION Then Return
				Dim deck = DirectCast(Me.Parent, BlastSlotDeckRow).SlotDeck

				Try
					For Each deckCharge In deck.Charges
						Dim startTime = deckCharge.startTime()
						Dim x1 As Double = (((startTime - timeScaleMin)) / ((timeScaleRange))) * (Me.ColumnHeader.Bounds.Width - 2)
						Dim width As Double = deckCharge.duration / timeScaleRange * (Me.ColumnHeader.Bounds.Width - 2)

						If Double.IsNaN(width) OrElse Double.IsNaN(x1) Then
							Continue For
						End If

						Using fillBrush = New Drawing2D.LinearGradientBrush(Bounds, Color.LightBlue, Color.DarkBlue, 90.0F)
							Dim chargeRect = New RectangleF(CSng(Me.Bounds.X + x1), CSng(Me.Bounds.Y + 1), CSng(width), CSng(Bounds.Height - 4))
							g.FillRectangle(fillBrush, chargeRect)
							Using path As New Drawing2D.GraphicsPath
								path.AddRectangle(chargeRect)
								g.DrawPath(Pens.DarkBlue, path)
							End Using
						End Using

						' The primer ticks follow the same rule as on charge rows, skipping the
						' primer at the charge's start time.
						For Each primePoint In deckCharge.primingPoints
							' When primer time is NaN, charge start time is returned above
							If primePoint.PrimeTime = startTime Then Continue For ' Skip drawing of the first ppoint to let charge time be drawn.
							Dim x = (primePoint.PrimeTime - timeScaleMin) / (timeScaleRange) * (Me.ColumnHeader.Bounds.Width - 2)
							g.DrawSafeLine(Pens.DarkGray, Me.Bounds.X + CInt(x), Me.Bounds.Y + 1, Me.Bounds.X + CInt(x), Me.Bounds.Bottom - 3)
						Next
					Next
				Catch ex As OutOfMemoryException
				End Try
			End Sub
		End Class
	End Class
End Class
