' Shows a blast's sequencing in a tree grid and in 2D ring drawings, and lets the user add charges
' and slot decks to the blast or take them out, or type a sequence number. layoutRings builds ring
' set, ring, hole, slot, slot-hole and spacer rows from the current scenario, plus one 2D renderer
' per ring. After each change made through the SequencingAndTimingModule, the blast is
' re-sequenced and updateAllRows rewrites cell text and check states from the model. Charge and
' deck cells start at cell index 2 in every row, and that offset is used wherever a cell is mapped
' back to a charge or deck. An item belongs to this blast when its BlastId equals the module's
' blastId, is free when it is -1, and belongs to another blast otherwise.
Imports System.Text
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports UUBase.Common.Core
Imports Aegis.CurrentScenario
Imports calmeZo.Utilities
Imports UUBase.RingGeneration
Imports UUBase.Common.DataStructures
Imports Aegis.FilterSortGroup.FilterCustomizationForm

Partial Public Class BlastSequenceControl
    Inherits AbstractBlastControl

#Region " Declarations "

    ''' <summary>
    ''' Supplies the blast id and carries out the timing adds, removes and re-sequencing triggered
    ''' from this control; the handlers below dereference it without checking.
    ''' </summary>
    Private m_sequencingAndTimingModule As SequencingAndTimingModule
    ''' <summary>
    ''' Passed to every add and remove timing call; assigning it through the property also rebuilds
    ''' the rows.
    ''' </summary>
    Private m_timingParameters As TimingParameters

#End Region

#Region " Public Variables "

    ''' <summary>
    ''' Cell under the mouse pointer, set by OnMouseMove and cellMouseHover and read through
    ''' HotCell, for example by getTooltip.
    ''' </summary>
    Private m_hotCell As Cell

#End Region

    ''' <summary>BlastSequenceRenderer draws the rows (hot cell, stripes); a typed sequence goes through edit_AfterCellEdit.</summary>
    Public Sub New()
        SetSystemRenderer(New BlastSequenceRenderer())
        AddHandler AfterCellEdit, AddressOf edit_AfterCellEdit
    End Sub

#Region " Public Properties "

    <ComponentModel.Browsable(False)>
    Public Property SequencingAndTimingModule As SequencingAndTimingModule
        Set(value As SequencingAndTimingModule)
            ' Setting the module does not relayout by itself; a Nothing module is stored but
            ' leaves _blastId at its previous value.
            m_sequencingAndTimingModule = value
            If m_sequencingAndTimingModule Is Nothing Then Exit Property
            _blastId = m_sequencingAndTimingModule.blastId
        End Set
        Get
            Return m_sequencingAndTimingModule
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property SequencingParameters As SequencingParameters

    <ComponentModel.Browsable(False)>
    Public Overloads Property TimingParameters As TimingParameters
        Set(value As TimingParameters)
            m_timingParameters = value
            ' layoutRings does nothing until both _scenario and the module are set, so assigning
            ' this earlier has no visible effect.
            layoutRings()
        End Set
        Get
            Return m_timingParameters
        End Get
    End Property

#End Region

#Region " Public Methods "

    Protected Overloads Overrides Sub layoutRings()
        ' Without a scenario and a module the existing columns and rows are left untouched.
        If Not _scenario Is Nothing AndAlso Not m_sequencingAndTimingModule Is Nothing Then
            ' The hole with the most charges decides the charge column count. For example, holes
            ' with 1, 3 and 2 charges give columns "1", "2", "3" after the ring and hole columns.
            Dim maxCharges As Integer = 0

            For Each rs As RingSet In _scenario.RingSets
                For Each re As RingEntity In rs.RingEntities
                    If Not re.Ring Is Nothing Then
                        For Each h As Hole In re.Ring.Holes
                            maxCharges = Math.Max(maxCharges, h.Charges.Count)
                        Next
                    End If
                Next
            Next

            ' Columns and rows are rebuilt from scratch on each call, so only the expansion of the
            ' selected ring set and selected ring is restored.
            Me.Columns.Clear()
            _ringColumn = New BlastRingColumnHeader()
            Me.Columns.Add(_ringColumn)
            _holeColumn = New BlastHoleColumnHeader()
            Me.Columns.Add(_holeColumn)
            Dim blastIdMaxOffset As Integer = maxCharges

            For i As Integer = 1 To blastIdMaxOffset
                Dim ch As New ColumnHeader(i.ToString())
                ch.Width.AutoSize = True
                ch.MinimumWidth = 15
                Me.Columns.Add(ch)
            Next

            Nodes.Clear()
            Me._2dRings.Clear()

            For Each rs As RingSet In _scenario.RingSets
                Dim rsNode As New BlastRingSetRow(rs.ID, My.Resources.ring_collection_open_16x16, True)
                rsNode.Tag = rs
                If rs Is _selectedRingSet Then rsNode.Expanded = True
                Nodes.Add(rsNode)

                For Each re As RingEntity In rs.RingEntities
                    Dim r As Ring = re.Ring

                    If Not r Is Nothing Then
                        ' Each ring gets a 2D renderer with primers hidden, kept in _2dRings so
                        ' that clicks and selection changes can reach the drawing of the matching
                        ' ring.
                        Dim rr As New RingRenderer2D(re, re.ReferencePoint)
                        rr.ShowPrimers = False
                        rr.ChargeScale = 5.0F
                        rr.BlastId = m_sequencingAndTimingModule.blastId
                        _2dRings.Add(rr)

                        ' The ring row is tagged with its RingEntity; OnBeforeCheck and
                        ' updateAllRows read that tag.
                        Dim rNode As New BlastRingRow(r.Id, My.Resources.ring_16x16, rr, True)
                        rsNode.Nodes.Add(rNode)
                        rNode.Tag = re
                        If Not _meshes Is Nothing Then rr.Meshes = _meshes

                        For Each h As Hole In r.Holes
                            Dim rhNode As New BlastHoleRow(h, Me)
                            rNode.Nodes.Add(rhNode)
                        Next
                        If Not r.Slot Is Nothing Then
                            Dim slotNode As New BlastSlotRow(r.Slot, Me)
                            ' The slot row goes at position Slot.Index among the hole rows,
                            ' clamped to the end. For example, Index 3 with 5 holes puts it at 3,
                            ' while Index 10 with 5 holes appends it at 5.
                            Dim slotInsertIndex As Integer = If(r.Slot.Index > rNode.Nodes.Count, rNode.Nodes.Count, r.Slot.Index)
                            If rNode.Nodes.Count > 0 Then
                                rNode.Nodes.Insert(slotInsertIndex, slotNode)
                            Else
                                rNode.Nodes.Add(slotNode)
                            End If
                            ' Slot holes are inserted one after another directly below the slot
                            ' row, pushing any later hole rows down; with Index 3 they go in at 4,
                            ' 5 and so on.
                            Dim slotHoleInsertIndex As Integer = If((r.Slot.Index + 1) > rNode.Nodes.Count, rNode.Nodes.Count, r.Slot.Index + 1)

                            For Each h As Hole In r.Slot.Holes
                                Dim slotHoleNode As New BlastSlotHoleRow(h, Me)
                                rNode.Nodes.Insert(slotHoleInsertIndex, slotHoleNode)
                                slotHoleInsertIndex += 1
                            Next
                        End If
                        If re Is _selectedRing Then rNode.Expanded = True

                        ' Pads each ring to 12 child rows. For example, 5 holes plus a slot (1)
                        ' with 2 holes counts 8, giving 4 spacers; an empty ring counts as 1,
                        ' giving 11; 12 or more rows get none.
                        Dim spacerRows As Integer = 12 - Math.Max(r.Holes.Count + If(r.Slot Is Nothing, 0, r.Slot.Holes.Count + 1), 1)
                        If spacerRows > 0 Then
                            For i As Integer = 0 To spacerRows - 1
                                Dim spacer As New BlastSpacerRow(Me)
                                spacer.Tag = Me
                                rNode.Nodes.Add(spacer)
                            Next
                        End If
                    End If
                Next
            Next

            ' Cell text and check states are filled here from the model, not while the rows are
            ' created.
            updateAllRows()
        End If
    End Sub

    ''' <summary>
    ''' Edits are allowed only on charge cells of hole rows, including slot-hole rows, which derive
    ''' from BlastHoleRow.
    ''' </summary>
    Protected Overrides Sub OnBeforeCellEdit(e As CellEditEventArgs)
        MyBase.OnBeforeCellEdit(e)
        If TypeOf e.Cell.Parent Is BlastHoleRow Then
            Dim hNode As BlastHoleRow = e.Cell.Parent
            ' Cells 0 and 1 hold the row's names, so they give a negative index and are refused.
            Dim chargeIndex As Integer = hNode.Cells.IndexOf(e.Cell) - 2

            If chargeIndex >= 0 AndAlso hNode.Hole.Charges.Count >= chargeIndex Then
                Dim charge As Charge = hNode.Hole.Charges(chargeIndex)

                ' Charges already in another blast, and charges without a primer, cannot be given
                ' a sequence.
                If (charge.BlastId <> -1 AndAlso charge.BlastId <> m_sequencingAndTimingModule.blastId) OrElse charge.primerCount < 1 Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Applies a typed sequence to the model instead of to the cell, then refreshes every row from
    ''' the model.
    ''' </summary>
    Private Sub edit_AfterCellEdit(sender As Object, e As CellEditEventArgs)
        ' Cancelling keeps the raw typed text out of the cell; the shown value comes back from the
        ' charge's Sequence when the rows are refreshed.
        e.Cancel = True

        If Not e.Cell Is Nothing Then
            Dim charge As Charge = Nothing

            If TypeOf e.Cell.Parent Is BlastHoleRow Then
                Dim hNode As BlastHoleRow = e.Cell.Parent
                Dim chargeIndex As Integer = hNode.Cells.IndexOf(e.Cell)

                charge = hNode.Hole.Charges(chargeIndex - 2)
            End If

            Dim seq As Integer = -1

            ' Only whole numbers of 1 or more take effect. For example, "4" sets sequence 4, while
            ' "0", "-2" or "abc" change nothing and the old value is shown again.
            If Not String.IsNullOrWhiteSpace(e.NewText) Then
                Const MinimumSequenceValue As Integer = 1

                If Integer.TryParse(e.NewText, seq) AndAlso seq >= MinimumSequenceValue Then
                    If m_sequencingAndTimingModule.SetChargeSequenceAndBlastId(charge, seq) Then
                        updateAllRows()
                    End If
                End If
            Else
                'If charge is not part of blast remove it from timing.
                If m_sequencingAndTimingModule.removeTiming(charge, TimingParameters, True) Then
                    updateAllRows()
                End If
                ' The blast is re-sequenced after any blank entry, whether or not removeTiming
                ' reported a change.
                SequencingAndTimingModule.SequenceEachChargeInBlast()
            End If
        End If
    End Sub

    Public ReadOnly Property HotCell As Cell
        Get
            Return m_hotCell
        End Get
    End Property

    ''' <summary>
    ''' Tracks which selectable cell is under the pointer and repaints its row so the renderer can
    ''' draw the hover state.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' Cleared on every move, so leaving all cells leaves no hot cell.
        m_hotCell = Nothing
        Dim hoverNode As BlastBaseNode = TryCast(GetNodeAt(e.Location), BlastBaseNode)
        If Not hoverNode Is Nothing Then
            Dim cell As Cell = hoverNode.GetCellAt(e.Location.X, e.Location.Y)
            If Not cell Is Nothing AndAlso cell.Selectable AndAlso m_hotCell IsNot cell Then
                m_hotCell = cell
                m_hotCell.Parent.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' User check clicks never toggle the box directly; they add or remove timing, and
    ''' updateAllRows then derives the check states from the model.
    ''' </summary>
    Protected Overloads Overrides Sub OnBeforeCheck(e As AdvTreeCellBeforeCheckEventArgs)
        MyBase.OnBeforeCheck(e)

        ' Check changes made from code, such as those in updateAllRows, pass through unchanged.
        If e.Action <> eTreeAction.Code Then
            e.Cancel = True
            Dim rings As IEnumerable(Of Ring) = Nothing

            ' Rows tagged with neither a RingSet nor a RingEntity only have their check cancelled.
            If TypeOf e.Cell.Parent.Tag Is RingSet Then
                rings = CType(e.Cell.Parent.Tag, RingSet).ringArray()
            ElseIf TypeOf e.Cell.Parent.Tag Is RingEntity Then
                rings = New Ring() {CType(e.Cell.Parent.Tag, RingEntity).Ring}
            End If

            If Not rings Is Nothing Then
                Dim okToCheck As Boolean = False

                ' An indeterminate row counts as a request to add, so clicking a partly timed ring
                ' times the rest of it.
                If e.Cell.Parent.CheckState = Windows.Forms.CheckState.Indeterminate OrElse e.NewCheckState = Windows.Forms.CheckState.Checked Then
                    okToCheck = m_sequencingAndTimingModule.addTiming(rings, TimingParameters, SequencingParameters)
                Else
                    okToCheck = m_sequencingAndTimingModule.removeTiming(rings, TimingParameters)
                End If
                ' The blast is re-sequenced after either action; rows are refreshed only when the
                ' module reports success.
                SequencingAndTimingModule.SequenceEachChargeInBlast()

                If okToCheck Then updateAllRows()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left click on a ring drawing toggles the deck or charge under the pointer in or out of
    ''' this blast, then selects its cell in the grid.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim clickPoint As Point = New Point(e.X, e.Y)

            If Not _hoverRing Is Nothing Then
                ' A deck hit takes priority over the nearest charge.
                Dim deck As SlotDeck = _hoverRing.GetDeckContaining(clickPoint.X, clickPoint.Y)
                Dim nearestCharge As Charge = _hoverRing.GetChargeNearest(clickPoint.X, clickPoint.Y)

                ' Clicking empty space clears the selection in both the grid and the drawing.
                If nearestCharge Is Nothing AndAlso deck Is Nothing Then
                    SelectedIndex = -1

                    If Not _hoverRing Is Nothing Then
                        _hoverRing.SelectedCharge = Nothing
                        _hoverRing.SelectedDeck = Nothing
                    End If

                    Invalidate()
                ElseIf Not deck Is Nothing Then
                    ' A free deck is added, a deck in this blast is removed, and a deck of another
                    ' blast is ignored without changing the selection.
                    If deck.BlastId = -1 Then 'Needs timed
                        m_sequencingAndTimingModule.addTiming(deck, TimingParameters, -100000.0)
                        SequencingAndTimingModule.SequenceEachChargeInBlast()
                        updateAllRows()
                    ElseIf deck.BlastId = m_sequencingAndTimingModule.blastId Then
                        m_sequencingAndTimingModule.removeTiming(deck, TimingParameters, True)
                        SequencingAndTimingModule.SequenceEachChargeInBlast()
                        updateAllRows()
                    Else
                        Exit Sub
                    End If
                    _hoverRing.SelectedDeck = deck
                    SelectedIndex = -1
                    SelectedNode = getSlotRow(deck.Slot)
                    ' Deck cells follow the two name cells, so the third deck of the slot selects
                    ' cell 4.
                    SelectedNode.SetSelectedCell(SelectedNode.Cells.Item(deck.Slot.Decks.IndexOf(deck) + 2), eTreeAction.Code)
                ElseIf Not nearestCharge Is Nothing Then
                    If nearestCharge.BlastId = -1 Then 'Needs timed
                        ' Charges without a primer cannot be timed; the user is warned and nothing
                        ' changes.
                        If nearestCharge.primerCount >= 1 Then
                            If m_sequencingAndTimingModule.Blast.Charges.Count > 0 Then
                                Dim prevCharge As Charge = m_sequencingAndTimingModule.Blast.Charges.Last
                                ' Holding Ctrl alone, compared for exact equality so Ctrl+Shift
                                ' does not count, passes the first priming time of the blast's
                                ' last charge; otherwise the same fixed time as for decks is
                                ' passed.
                                Dim ppTime As Double = If(ModifierKeys = Keys.Control, prevCharge.primingPoints(0).PrimeTime, -100000.0)
                                m_sequencingAndTimingModule.addTiming(nearestCharge, TimingParameters, ppTime, True)
                            Else
                                m_sequencingAndTimingModule.addTiming(nearestCharge, TimingParameters, -100000.0, True)
                            End If
                        Else
                            MessageBox.Show(My.Resources.UI_Strings.str_Cannot_time_charge_that_contains_no, My.Resources.UI_Strings.str_No_Primers_in_Charge, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        m_sequencingAndTimingModule.SequenceEachChargeInBlast()
                        ' The clicked charge's own row is refreshed right away, before all rows
                        ' are rebuilt.
                        getHoleRow(nearestCharge.Hole).updateValues(m_sequencingAndTimingModule.blastId)
                        updateAllRows()
                    ElseIf nearestCharge.BlastId = m_sequencingAndTimingModule.blastId Then 'Needs removing
                        m_sequencingAndTimingModule.removeTiming(nearestCharge, TimingParameters, True)
                        m_sequencingAndTimingModule.SequenceEachChargeInBlast()
                        updateAllRows()
                    Else
                        Exit Sub
                    End If
                    _hoverRing.SelectedCharge = nearestCharge
                    SelectedIndex = -1
                    SelectedNode = getHoleRow(nearestCharge.Hole)
                    ' Selects the charge's cell in its hole row, using its index in the hole plus
                    ' 2.
                    SelectedNode.SetSelectedCell(SelectedNode.Cells.Item(nearestCharge.Hole.Charges.IndexOf(nearestCharge) + 2), eTreeAction.Code)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the grid selection onto the 2D drawings, highlighting the selected charge or deck in
    ''' its ring and clearing highlights elsewhere.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        ' With no selected row, every charge highlight is cleared and only each ring drawing's
        ' bounds are repainted.
        If SelectedNode Is Nothing Then
            For Each r As RingRenderer2D In _2dRings
                If r.SelectedCharge IsNot Nothing
                    r.SelectedCharge = Nothing
                    Invalidate(New Rectangle(CInt(r.Bounds.Left), CInt(r.Bounds.Top), CInt(r.Bounds.Width), CInt(r.Bounds.Height)))
                End If
            Next
            Exit Sub
        End If

        Dim parentNode As BlastBaseNode = TryCast(SelectedNode, BlastBaseNode)

        If Not parentNode Is Nothing Then
            If Not parentNode.SelectedCell Is Nothing Then
                Dim cell As Cell = parentNode.SelectedCell

                If TypeOf cell.Tag Is Charge OrElse TypeOf cell.Tag Is SlotDeck Then
                    Dim charge As Charge = Nothing
                    Dim deck As SlotDeck = Nothing

                    If TypeOf cell.Parent Is BlastHoleRow Then
                        Dim hParent As BlastHoleRow = cell.Parent
                        Dim chargeIndex As Integer = hParent.Cells.IndexOf(cell) - 2

                        If chargeIndex >= 0 Then
                            charge = hParent.Hole.Charges(chargeIndex)
                        End If
                        ' A charge of another blast cannot be selected; its cell selection is
                        ' dropped.
                        If Not charge.BlastId = -1 And Not charge.BlastId = m_sequencingAndTimingModule.blastId Then
                            parentNode.SelectedCell = Nothing
                            Exit Sub
                        End If
                    ElseIf TypeOf cell.Parent Is BlastSlotRow Then
                        Dim sParent As BlastSlotRow = cell.Parent
                        Dim deckIndex As Integer = sParent.Cells.IndexOf(cell) - 2

                        If deckIndex >= 0 Then
                            deck = sParent.Slot.Decks(deckIndex)
                        End If
                    End If

                    ' Each renderer is repainted only within its own bounds, and only when its
                    ' highlight changes.
                    For Each r As RingRenderer2D In _2dRings
                        'Draw the deck.
                        If Not deck Is Nothing AndAlso r.Ring.Slot Is deck.Slot Then
                            r.SelectedDeck = deck
                            r.SelectedCharge = Nothing
                            Invalidate(New Rectangle(CInt(r.Bounds.Left), CInt(r.Bounds.Top), CInt(r.Bounds.Width), CInt(r.Bounds.Height)))
                        ElseIf Not charge Is Nothing AndAlso r.Ring Is charge.Hole.Ring Then
                            r.SelectedCharge = charge
                            r.SelectedDeck = Nothing
                            Invalidate(New Rectangle(CInt(r.Bounds.Left), CInt(r.Bounds.Top), CInt(r.Bounds.Width), CInt(r.Bounds.Height)))
                        ElseIf Not r.SelectedCharge Is Nothing Or Not r.SelectedDeck Is Nothing Then
                            r.SelectedCharge = Nothing
                            r.SelectedDeck = Nothing
                            Invalidate(New Rectangle(CInt(r.Bounds.Left), CInt(r.Bounds.Top), CInt(r.Bounds.Width), CInt(r.Bounds.Height)))
                        End If
                    Next

                    ' Repaints the first row under the same parent row.
                    parentNode.Parent.Nodes(0).Invalidate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives check states and labels bottom-up: hole and slot rows from their charges and decks,
    ''' rings from those rows, ring sets from their rings. Any item in this blast sets Checked, any
    ''' free item sets Unchecked, both give Indeterminate, and neither greys the text.
    ''' </summary>
    Public Overloads Sub updateAllRows()
        For Each rsNode As BlastRingSetRow In Nodes
            Dim rsChecked As Boolean = False
            Dim rsUnchecked As Boolean = False
            Dim rsNeedsPrime As Boolean = False
            Dim rsLoadedNotPrimed As Boolean = False

            For Each rNode As BlastRingRow In rsNode.Nodes
                Dim rChecked As Boolean = False
                Dim rUnchecked As Boolean = False
                Dim rNeedsPrime As Boolean = False
                Dim rLoadedNotPrimed As Boolean = False

                ' A BlastSlotHoleRow is also a BlastHoleRow, so slot-hole rows are handled by the
                ' hole branch below.
                For Each holeOrSlot As DevComponents.AdvTree.Node In rNode.Nodes
                    If TypeOf holeOrSlot Is BlastSlotRow Then
                        Dim slotChecked As Boolean = False
                        Dim slotUnchecked As Boolean = False
                        Dim sNode As BlastSlotRow = holeOrSlot

                        ' Every deck of a slot counts toward the check flags, whether or not it
                        ' has primers; any deck with primers sets rNeedsPrime.
                        For Each deck As SlotDeck In sNode.Slot.Decks
                            If deck.BlastId = m_sequencingAndTimingModule.blastId Then slotChecked = True
                            If deck.BlastId = -1 Then slotUnchecked = True

                            sNode.updateValues(m_sequencingAndTimingModule.blastId)

                            If deck.PrimerCount > 0 Then
                                rNeedsPrime = True
                            End If
                        Next
                        If slotChecked And slotUnchecked Then
                            sNode.CheckState = Windows.Forms.CheckState.Indeterminate
                        ElseIf slotChecked Then
                            sNode.CheckState = Windows.Forms.CheckState.Checked
                        ElseIf slotUnchecked Then
                            sNode.CheckState = Windows.Forms.CheckState.Unchecked
                        Else
                            sNode.SetTextColor(Drawing.Color.DarkGray)
                        End If

                        If slotChecked Then rChecked = True
                        If slotUnchecked Then rUnchecked = True
                    End If

                    If TypeOf holeOrSlot Is BlastHoleRow Then
                        Dim hChecked As Boolean = False
                        Dim hUnchecked As Boolean = False
                        Dim hNode As BlastHoleRow = holeOrSlot

                        ' Any hole with charges sets rLoadedNotPrimed, which only stops the "not
                        ' loaded" label.
                        If hNode.Hole.Charges.Count > 0 Then
                            rLoadedNotPrimed = True
                        End If

                        ' Only primed charges count toward the check flags and rNeedsPrime, so a
                        ' hole whose charges all lack primers ends up greyed.
                        For Each charge As Charge In hNode.Hole.Charges
                            If charge.primerCount > 0 Then
                                rNeedsPrime = True

                                If charge.BlastId = m_sequencingAndTimingModule.blastId Then
                                    hChecked = True
                                End If

                                If charge.BlastId = -1 Then
                                    hUnchecked = True
                                End If

                                hNode.updateValues(m_sequencingAndTimingModule.blastId)
                            End If
                        Next

                        If hChecked And hUnchecked Then
                            hNode.CheckState = Windows.Forms.CheckState.Indeterminate
                        ElseIf hChecked Then
                            hNode.CheckState = Windows.Forms.CheckState.Checked
                        ElseIf hUnchecked Then
                            hNode.CheckState = Windows.Forms.CheckState.Unchecked
                        Else
                            hNode.SetTextColor(Drawing.Color.DarkGray)
                        End If

                        If hChecked Then rChecked = True
                        If hUnchecked Then rUnchecked = True
                    End If
                Next

                If rChecked And rUnchecked Then
                    rNode.CheckState = Windows.Forms.CheckState.Indeterminate
                ElseIf rChecked Then
                    rNode.CheckState = Windows.Forms.CheckState.Checked
                ElseIf rUnchecked Then
                    rNode.CheckState = Windows.Forms.CheckState.Unchecked
                Else
                    ' A ring with no charges in any hole is labelled "not loaded".
                    If Not rLoadedNotPrimed AndAlso Not rNode.Cells Is Nothing AndAlso rNode.Cells.Count > 0 AndAlso rNode.Tag IsNot Nothing Then
                        rNode.SetText(String.Format(My.Resources.UI_Strings.str_not_loaded, CType(rNode.Tag, RingEntity).Id))
                        rNode.SetTextColor(Drawing.Color.DarkGray)
                    End If
                    ' This label is set after "not loaded", so it replaces it when the ring is
                    ' associated with another blast.
                    If RingEntityAccessors.RingAssociatedWithBlast(CType(rNode.Tag, RingEntity)) Then
                        rNode.SetText(String.Format(My.Resources.UI_Strings.str_Part_of_another_Blast))
                        rNode.SetTextColor(Drawing.Color.DarkGray)
                    End If
                End If
                ' Not a Xor Not b equals a Xor b, so this applies only when exactly one flag is
                ' set and no primer was seen. With hole rows alone a set flag implies a primer, so
                ' only deck-set flags without deck primers lead here.
                If (Not rChecked Xor Not rUnchecked) AndAlso Not rNeedsPrime AndAlso Not rNode.Cells Is Nothing AndAlso rNode.Cells.Count > 0 AndAlso rNode.Tag IsNot Nothing Then
                    rNode.SetText(String.Format(My.Resources.UI_Strings.str_not_primed, CType(rNode.Tag, RingEntity).Id))
                    rNode.SetTextColor(Drawing.Color.DarkGray)
                End If
                If rChecked Then rsChecked = True
                If rUnchecked Then rsUnchecked = True
                If rNeedsPrime Then rsNeedsPrime = True
                If rLoadedNotPrimed Then rsLoadedNotPrimed = True
            Next

            If rsChecked And rsUnchecked Then
                rsNode.CheckState = Windows.Forms.CheckState.Indeterminate
            ElseIf rsChecked Then
                rsNode.CheckState = Windows.Forms.CheckState.Checked
            ElseIf rsUnchecked Then
                rsNode.CheckState = Windows.Forms.CheckState.Unchecked
            Else
                If Not rsLoadedNotPrimed AndAlso Not rsNode.Cells Is Nothing AndAlso rsNode.Cells.Count > 0 AndAlso rsNode.Tag IsNot Nothing Then
                    rsNode.SetText(String.Format(My.Resources.UI_Strings.str_not_loaded, CType(rsNode.Tag, RingSet).ID))
                    rsNode.SetTextColor(Drawing.Color.DarkGray)
                End If
                ' The ring set is labelled as part of another blast only when every one of its
                ' ring entities is associated with one; an empty set also matches, because 0
                ' equals 0.
                If (From rse In CType(rsNode.Tag, RingSet).RingEntities Where RingEntityAccessors.RingAssociatedWithBlast(rse)).Count = CType(rsNode.Tag, RingSet).RingEntities.Count Then
                    rsNode.SetText(String.Format(My.Resources.UI_Strings.str_Part_of_another_Blast))
                    rsNode.SetTextColor(Drawing.Color.DarkGray)
                End If
            End If
            If (Not rsChecked Xor Not rsUnchecked) AndAlso Not rsNeedsPrime AndAlso Not rsNode.Cells Is Nothing AndAlso rsNode.Cells.Count > 0 AndAlso rsNode.Tag IsNot Nothing Then
                rsNode.SetText(String.Format(My.Resources.UI_Strings.str_not_primed, CType(rsNode.Tag, RingSet).ID))
                rsNode.SetTextColor(Drawing.Color.DarkGray)
            End If
        Next
        ' A single repaint follows all the row updates.
        Invalidate()

    End Sub

    ''' <summary>
    ''' Records the cell under the mouse and, when there is one, reruns the selection highlighting
    ''' as if the selection had changed.
    ''' </summary>
    Private Sub cellMouseHover(sender As Object, e As AdvTreeCellEventArgs)
        If Not e.Cell Is Nothing Then
            m_hotCell = e.Cell
        Else
            m_hotCell = Nothing
        End If
        If Not e.Cell Is Nothing Then
            OnSelectedIndexChanged(EventArgs.Empty)
        End If
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Searches ring set, ring and child rows in that order and returns the first slot row holding
    ''' this exact Slot instance, or Nothing.
    ''' </summary>
    Private Function getSlotRow(ByVal slot As Slot) As BlastSlotRow
        For Each r As DevComponents.AdvTree.Node In Nodes
            For Each rr As DevComponents.AdvTree.Node In r.Nodes
                For Each holeOrSlot As Object In rr.Nodes
                    If TypeOf holeOrSlot Is BlastSlotRow Then
                        Dim sNode As BlastSlotRow = holeOrSlot
                        If sNode.Slot Is slot Then
                            Return sNode
                        End If
                    End If
                Next
            Next
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same search for hole rows; slot-hole rows match too, since they derive from BlastHoleRow.
    ''' </summary>
    Private Function getHoleRow(ByVal hole As Hole) As BlastHoleRow
        For Each r As DevComponents.AdvTree.Node In Nodes
            For Each rr As DevComponents.AdvTree.Node In r.Nodes
                For Each holeOrSlot As Object In rr.Nodes
                    If TypeOf holeOrSlot Is BlastHoleRow Then
                        Dim hNode As BlastHoleRow = holeOrSlot
                        If hNode.Hole Is hole Then
                            Return hNode
                        End If
                    End If
                Next
            Next
        Next

        Return Nothing
    End Function

#End Region

#Region " Component Events "


#End Region

    ''' <summary>
    ''' Returns a (title, body) pair for a hovered row or drawing item, or Nothing when there is no
    ''' charge or deck to describe.
    ''' </summary>
    Protected Overrides Function getTooltip(hotObject As Object) As Tuple(Of String, String)
        Dim charge As Charge = Nothing
        Dim deck As SlotDeck = Nothing

        ' For grid rows the item comes from the hot cell's tag; for drawing hovers the object
        ' itself is the charge or deck.
        If TypeOf hotObject Is BlastHoleRow Then
            If Not Me.HotCell Is Nothing AndAlso TypeOf Me.HotCell.Tag Is Charge Then
                charge = Me.HotCell.Tag
            End If
        ElseIf TypeOf hotObject Is BlastSlotRow Then
            If Not Me.HotCell Is Nothing AndAlso TypeOf Me.HotCell.Tag Is SlotDeck Then
                deck = Me.HotCell.Tag
            End If
        ElseIf TypeOf hotObject Is Charge Then
            charge = hotObject
        ElseIf TypeOf hotObject Is SlotDeck Then
            deck = hotObject
        End If

        If Not charge Is Nothing Then
            Dim id As String = charge.GetId(True)
            Dim value As New StringBuilder
            value.AppendLine(String.Format(My.Resources.UI_Strings.str_of, LengthString(charge.length), charge.Explosive.ID, MassString(charge.mass)))
            value.AppendLine(String.Format(My.Resources.UI_Strings.str_priming_points, charge.primingPoints.Count.ToString))

            Return New Tuple(Of String, String)(id, value.ToString)
        ElseIf Not deck Is Nothing Then
            ' Deck numbers are shown 1-based. For example, the third of four decks has index 2 and
            ' appears as "3" of "4".
            Dim number As Integer = deck.Slot.Decks.IndexOf(deck)
            ' Deck length is the toe parameter minus the collar parameter.
            Dim value As String = String.Format(My.Resources.UI_Strings.str_DeckLength, LengthString(deck.ToeParameter - deck.CollarParameter), System.Environment.NewLine)
            value &= String.Format(My.Resources.UI_Strings.str_charges, deck.Charges.Count.ToString, MassString(deck.MassOfExplosives), System.Environment.NewLine)
            value &= String.Format(My.Resources.UI_Strings.str_primers, deck.PrimerCount.ToString)

            Return New Tuple(Of String, String)(String.Format(My.Resources.UI_Strings.str_deck, deck.Slot.Id, (number + 1).ToString, deck.Slot.Decks.Count.ToString), value)
        Else
            Return Nothing
        End If
    End Function

#Region " Child Classes "

    Partial Public Class BlastSlotRow : Inherits AbstractBlastControl.BlastBaseNode

        ''' <summary>
        ''' Row layout: cell 0 is the node's own cell, cell 1 the slot id, and cells 2 onward one
        ''' per deck in Slot.Decks order.
        ''' </summary>
        Public ReadOnly Property Slot As Slot

        ''' <summary>The slot's row: its name, then one cell per deck showing the deck's sequences in the control's blast.</summary>
        Public Sub New(slot As Slot, control As BlastSequenceControl)
            Me.Slot = slot
            Cells.Add(New Cell(slot.Id))
            For Each deck In slot.Decks
                Cells.Add(New Cell() With {.Tag = deck})
            Next
            If control?.m_sequencingAndTimingModule IsNot Nothing Then updateValues(control.m_sequencingAndTimingModule.blastId)
        End Sub

        ''' <summary>
        ''' Cell i+1 shows deck i-1. Decks in this blast show the lowest and highest sequence of
        ''' their charges, free decks show nothing, and other decks show the "nothing in this blast"
        ''' text.
        ''' </summary>
        Public Sub updateValues(blastId As Integer)
            Dim numDecks As Integer = Slot.Decks.Count

            For i As Integer = 1 To numDecks
                If Me.Slot.Decks(i - 1).BlastId = blastId Then
                    ' A deck in this blast with no charges keeps these starting values, so
                    ' Integer.MaxValue and Integer.MinValue are what get formatted.
                    Dim minSeq As Integer = Integer.MaxValue
                    Dim maxSeq As Integer = Integer.MinValue

                    For Each c As Charge In Me.Slot.Decks(i - 1).Charges
                        maxSeq = Math.Max(maxSeq, c.Sequence)
                        minSeq = Math.Min(minSeq, c.Sequence)
                    Next
                    Cells(i + 1).Text = String.Format(My.Resources.UI_Strings.str_SeqMinMax, minSeq.ToString, maxSeq.ToString)
                ElseIf Me.Slot.Decks(i - 1).BlastId = -1 Then
                    Cells(i + 1).Text = String.Empty
                Else
                    Cells(i + 1).Text = My.Resources.UI_Strings.str_Nothing_in_this_Blast
                End If
            Next
        End Sub

    End Class

    Partial Public Class BlastSlotHoleRow : Inherits BlastSequenceControl.BlastHoleRow 'Designed to appear identical.
        'I want this class for the sole purpose of using Type objects in the code to make things clear.
        Private m_hole As Hole

        Public Sub New(hole As Hole, control As BlastSequenceControl)
            MyBase.New(hole, control)
            ' Keeps its own reference to the hole, because BlastHoleRow's field is private; all
            ' row behaviour comes from BlastHoleRow.
            m_hole = hole
        End Sub

    End Class

    Partial Public Class BlastHoleRow : Inherits AbstractBlastControl.BlastBaseNode

        ''' <summary>
        ''' Cell 0 is the node's own cell, cell 1 the hole id, and cells 2 onward one per charge in
        ''' Hole.Charges order.
        ''' </summary>
        Private m_hole As Hole

        Public ReadOnly Property Hole As Hole
            Get
                Return m_hole
            End Get
        End Property

        ''' <summary>The hole's row: its name, then one cell per charge showing the charge's sequence in the control's blast.</summary>
        Public Sub New(hole As Hole, control As BlastSequenceControl)
            m_hole = hole
            Cells.Add(New Cell(hole.Id))
            If control?.m_sequencingAndTimingModule IsNot Nothing Then updateValues(control.m_sequencingAndTimingModule.blastId)
        End Sub

        ''' <summary>
        ''' Greys or colours only the hole-name cell at index 1.
        ''' </summary>
        Public Overrides Sub SetTextColor(c As Color)
            SetTextColor(1, c)
        End Sub

        ''' <summary>
        ''' Charge cells are created here on demand. Starting with 2 cells, charge 1 adds cell 2 and
        ''' charge 2 adds cell 3, so a later call with more charges only appends cells.
        ''' </summary>
        Public Sub updateValues(blastId As Integer)
            'updating the hole row
            For i As Integer = 1 To Hole.Charges.Count
                If i >= Cells.Count - 1 Then
                    Cells.Add(New Cell() With {.Tag = Me.Hole.Charges(i - 1)})
                End If

                ' Charges in this blast show their sequence, free charges are blank, and charges
                ' of another blast show the "nothing in this blast" text.
                If Me.Hole.Charges(i - 1).BlastId = blastId Then
                    Cells(i + 1).Text = Me.Hole.Charges(i - 1).Sequence.ToString
                ElseIf Me.Hole.Charges(i - 1).BlastId = -1 Then
                    Cells(i + 1).Text = String.Empty
                Else
                    Cells(i + 1).Text = My.Resources.UI_Strings.str_Nothing_in_this_Blast
                End If
            Next
        End Sub

    End Class

#End Region

End Class
