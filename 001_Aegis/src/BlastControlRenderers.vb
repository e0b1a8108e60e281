' Draws the blast grids inside DevComponents AdvTree controls. The base renderer works out cell
' and node rectangles from the bounds of neighbouring nodes. Before the library background is
' painted, it fills the area under an expanded ring row, hands that area to the ring's own
' renderer, and draws a stripe and grid-line box for each cell. The sequence subclass limits hot
' tracking to the hot cell and stripes odd rows, and the timing subclass lets timing cells draw
' themselves. Colour-table changes are applied once per renderer instance, guarded by flags.
Imports DevComponents.AdvTree.Display
Imports DevComponents.AdvTree

Public Class AbstractBlastRenderer : Inherits NodeSystemRenderer
#Region "Constants"
 Private Const ONE_PIXEL As Integer = 1
#End Region

#Region "Shared Methods"
 ''' <summary>
 ''' The left edge is the right edge of the first cell. The top is the previous sibling's bottom, or
 ''' the parent's bottom for a first child, so the rectangle also covers any gap above the node. A
 ''' root node with no previous sibling gets Rectangle.Empty.
 ''' </summary>
 Public Shared Function GetNodeBounds(node As Node) As Rectangle
  If node.Parent Is Nothing AndAlso node.PrevNode Is Nothing Then
   Return Rectangle.Empty
  End If

  If Not node.PrevNode Is Nothing Then
   Return Rectangle.FromLTRB(node.Cells(0).Bounds.Right,
                             node.PrevNode.Bounds.Bottom,
                             node.Bounds.Right,
                             node.Bounds.Bottom)
  End If

  Return Rectangle.FromLTRB(node.Cells(0).Bounds.Right,
                            node.Parent.Bounds.Bottom,
                            node.Bounds.Right,
                            node.Bounds.Bottom)
 End Function

 ''' <summary>
 ''' The horizontal span runs from the previous cell's right edge to this cell's right edge. For
 ''' example, with Cells(0).Right = 100 and Cells(1).Right = 160, cell 1 is 60 wide. Index 0 gives
 ''' Rectangle.Empty, so the first cell never gets a box.
 ''' </summary>
 Public Shared Function GetCellBounds(node As Node, ByVal cellIndex As Integer) As Rectangle
  If cellIndex = 0 OrElse (node.Parent Is Nothing AndAlso node.PrevNode Is Nothing) Then
   Return Rectangle.Empty
  End If

  If Not node.PrevNode Is Nothing Then
   Return Rectangle.FromLTRB(node.Cells(cellIndex - 1).Bounds.Right, node.PrevNode.Bounds.Bottom, node.Cells(cellIndex).Bounds.Right, node.Bounds.Bottom)
  End If

  Return Rectangle.FromLTRB(node.Cells(cellIndex - 1).Bounds.Right, node.Parent.Bounds.Bottom, node.Cells(cellIndex).Bounds.Right, node.Bounds.Bottom)
 End Function
#End Region

#Region "Public Methods"
#Region "Blast Ring"
 ''' <summary>
 ''' This runs for every child node of a ring row, but only the first child to paint draws the ring,
 ''' because of the DoneRenderer flag.
 ''' </summary>
 Protected Sub DrawRing(e As NodeRendererEventArgs)
  If e.Node.Parent Is Nothing Then Return

  ' Render the ring relative to this rows parent.
  Dim ringRow As AbstractBlastControl.BlastRingRow = TryCast(e.Node.Parent, AbstractBlastControl.BlastRingRow)
  If ringRow Is Nothing OrElse ringRow.Nodes.Count <= 0 OrElse Not ringRow.Expanded Then Return
  If ringRow.DoneRenderer Then Return

  ' Calculate the extra length from the end of the parent row
  ' to the end of the last children node to extend into the
  ' child rows.
  Dim extra As Integer = ringRow.Nodes(ringRow.Nodes.Count - 1).Bounds.Bottom - ringRow.Bounds.Bottom
  ' The ring's height spans from the ring row's bottom to its last child's bottom. For example, a
  ' row bottom of 40 and a last child bottom of 130 give a height of 89. The width is fixed at
  ' 209, starting at x = 0.
  Dim ringBounds As New Rectangle(0, ringRow.Bounds.Bottom, 209, extra - 1)
  Using ringBrush As New SolidBrush(Color.FromArgb(255, 250, 250, 250))
   e.Graphics.FillRectangle(ringBrush, ringBounds)
  End Using
  ' Draw outer blue border if ring is selected
  Dim ringSet As RingSet = TryCast(CType(ringRow.Parent, AbstractBlastControl.BlastRingSetRow).Tag, RingSet)
  If Not ringSet.SelectedRing Is Nothing AndAlso ringSet.SelectedRing.Ring Is ringRow.RingRenderer.Ring Then
   e.Graphics.DrawRectangle(Pens.Blue, ringBounds)
  Else
   ' Render grid lines
   Using gridPen As Pen = CreateGridLinePen()
    e.Graphics.DrawRectangle(gridPen, ringBounds)
   End Using
  End If
  ' The bounds are set before Draw so the ring renderer paints inside the rectangle just filled
  ' and outlined.
  ringRow.RingRenderer.Bounds = ringBounds
  ringRow.RingRenderer.Draw(e.Graphics, True)
  ringRow.DoneRenderer = True
 End Sub
#End Region
#End Region

#Region "Background Cell Stripes"
 ''' <summary>
 ''' Hook for subclasses; the base version paints no stripe.
 ''' </summary>
 Protected Overridable Sub DrawBackgroundStripe(e As NodeRendererEventArgs,
                                               rect As Rectangle,
                                               rowIndex As Integer)

 End Sub

 Private Sub DrawBackgroundStripes(e As NodeRendererEventArgs)
  If e.Node.Parent Is Nothing Then Return

  ' Render stripes in a ring row if this row is expanded
  Dim ringRow As AbstractBlastControl.BlastRingRow = TryCast(e.Node.Parent, AbstractBlastControl.BlastRingRow)
  If ringRow Is Nothing OrElse ringRow.Nodes.Count <= 0 OrElse Not ringRow.Expanded Then Return

  Dim node As Node = e.Node
  Dim rect As Rectangle
  ' This is the child's index minus the parent row's own index; subclasses use its parity to
  ' choose striping.
  Dim rowIndex As Integer = node.Index - node.Parent.Index
  ' Starts at 1 because GetCellBounds returns an empty rectangle for cell 0.
  For i As Integer = 1 To node.Cells.Count - 1
   rect = GetCellBounds(node, i)
   DrawBackgroundStripe(e, rect, rowIndex)
   Using gridPen As Pen = CreateGridLinePen()
    e.Graphics.DrawRectangle(gridPen, rect)
   End Using
  Next
 End Sub
#End Region

#Region "NodeSystemRenderer Overrides"
 ''' <summary>
 ''' The ring is filled first so that the stripes and grid lines drawn afterwards sit on top of it.
 ''' </summary>
 Public Overrides Sub DrawNodeBackground(e As NodeRendererEventArgs)
  ' Cell stripes are part of the node, not the row, so they
  ' are drawn for each node.
  DrawRing(e)
  DrawBackgroundStripes(e)
  MyBase.DrawNodeBackground(e)
 End Sub

 Public Overrides Sub DrawSelection(e As SelectionRendererEventArgs)
  Dim node As AbstractBlastControl.BlastBaseNode = TryCast(e.Node, AbstractBlastControl.BlastBaseNode)
  If node Is Nothing Then Return

  ' FullRowSelect is narrowed to the selected cell, while HighlightCells is widened to the whole
  ' node area; other styles keep the bounds they came with.
  If e.SelectionBoxStyle = eSelectionStyle.FullRowSelect Then
   If node.SelectedCell Is Nothing Then Return
   ' Set bounds to selected cell
   Dim i As Integer = node.Cells.IndexOf(node.SelectedCell)
   e.Bounds = GetCellBounds(node, i)
  ElseIf e.SelectionBoxStyle = eSelectionStyle.HighlightCells Then
   ' Set bounds to node.
   e.Bounds = GetNodeBounds(node)
  End If

  MyBase.DrawSelection(e)
 End Sub

 Public Overrides Sub DrawHotTracking(e As SelectionRendererEventArgs)
  SetHotTrackingFill()
  MyBase.DrawHotTracking(e)
 End Sub
#End Region

#Region "Member Methods"
#Region "DrawGridLines"
 Protected Function CreateGridLinePen() As Pen
  Return New Pen(Color.FromArgb(255, 228, 228, 228))
 End Function
#End Region

#Region "Set HotTracking Fill"
 ''' <summary>
 ''' Copies the highlight-cells colour into hot tracking once per renderer, so later calls change
 ''' nothing.
 ''' </summary>
 Protected Sub SetHotTrackingFill()
  If _fHottracking Then Return

  ColorTable.Selection.NodeHotTracking = ColorTable.Selection.HighlightCells
  _fHottracking = True
 End Sub
#End Region
#End Region

#Region "Properties"
 Private _fHottracking As Boolean
#End Region
End Class

Public Class BlastSequenceRenderer : Inherits AbstractBlastRenderer

#Region "Constructor"
 Public Sub New()
 End Sub
#End Region

#Region "NodeSystemRenderer Overrides"
 Public Overrides Sub DrawHotTracking(e As SelectionRendererEventArgs)
  If e.Node Is Nothing Then Return

  ' Hit testing is off so node.SelectedCell is not set!
  ' Use HotCell instead
  Dim c As Cell = CType(e.Node.TreeControl, BlastSequenceControl).HotCell
  If c Is Nothing Then Return

  Dim cellIndex As Integer = e.Node.Cells.IndexOf(c)
  ' A result of 0 (first cell) or -1 (cell not in this node) returns without drawing any hot
  ' tracking.
  If cellIndex <= 0 Then Return

  e.Bounds = GetCellBounds(e.Node, cellIndex)
  MyBase.DrawHotTracking(e)
 End Sub

 Protected Overrides Sub DrawBackgroundStripe(e As NodeRendererEventArgs,
                                              rect As Rectangle,
                                              rowIndex As Integer)
  Dim hotCell As Cell = CType(e.Node.TreeControl, BlastSequenceControl).HotCell

  ' No stripe in the row that holds the hot cell
  If Not hotCell Is Nothing AndAlso e.Node Is hotCell.Parent Then Return

  Using tBrush As Brush = New SolidBrush(Color.FromArgb(255, 243, 244, 250))
   ' Only odd row indexes are filled, so for example rows 1 and 3 are shaded while 0 and 2 are
   ' not.
   If rowIndex Mod 2 <> 0 Then
    e.Graphics.FillRectangle(tBrush, rect)
   End If
  End Using
 End Sub
#End Region
End Class

Public Class BlastTimingRenderer : Inherits AbstractBlastRenderer
 Private _fFullRowHotTracking As Boolean

#Region "Renderer Overrides"
 Public Overrides Sub DrawHotTracking(e As SelectionRendererEventArgs)
  If Not e.Node Is Nothing Then
   ' Hot tracking covers the whole node area rather than a single cell.
   e.Bounds = GetNodeBounds(e.Node)
   MyBase.DrawHotTracking(e)
  End If
 End Sub
#End Region

#Region "NodeSystemRenderer Overrides"
 Public Overrides Sub DrawCellText(e As NodeCellRendererEventArgs)
  If Not e.Cell Is Nothing AndAlso TypeOf e.Cell Is BlastTimingControl.BlastChargeRow.TimingCell Then
   ' Timing cells paint themselves using the owning BlastTimingControl; returning here skips the
   ' library's text drawing for them.
   CType(e.Cell, BlastTimingControl.BlastChargeRow.TimingCell).Draw(e.Graphics, CType(e.Cell.Parent.TreeControl, BlastTimingControl))
   Return
  End If

  If Not e.Cell Is Nothing AndAlso TypeOf e.Cell Is BlastTimingControl.BlastSlotDeckRow.TimingCell Then
   CType(e.Cell, BlastTimingControl.BlastSlotDeckRow.TimingCell).Draw(e.Graphics, CType(e.Cell.Parent.TreeControl, BlastTimingControl))
   Return
  End If

  MyBase.DrawCellText(e)
 End Sub

 Public Overrides Sub DrawSelection(e As SelectionRendererEventArgs)
  SetSelectionFill()

  MyBase.DrawSelection(e)
 End Sub
#End Region

#Region "Member Methods"
#Region "SetSelectionFill"
 ''' <summary>
 ''' Both the active and inactive full-row selection colours are replaced with the highlight-cells
 ''' colours, once per renderer instance.
 ''' </summary>
 Private Sub SetSelectionFill()
  If _fFullRowHotTracking Then Return

  ColorTable.Selection.FullRowSelect = ColorTable.Selection.HighlightCells
  ColorTable.Selection.FullRowSelectInactive = ColorTable.Selection.HighlightCellsInactive
  _fFullRowHotTracking = True
 End Sub
#End Region
#End Region

End Class
