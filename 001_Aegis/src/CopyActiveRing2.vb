' Shows a dialog that copies one ring's holes, charges and pivot points onto the rings ticked in a
' scenario tree. The constructor restores two checkbox options from the global string map, fills
' the tree and may tick the active ring set's node. OK only confirms and sets DialogResult; the
' copy itself runs in the FormClosing handler when the result is OK, after which both options are
' written back to the map. Each hole is moved into a standard frame with the source ring's plane
' matrix, then into each destination's frame with that ring's inverse matrix.
Imports DevComponents.AdvTree
Imports System.ComponentModel
Imports System.Globalization
Imports UUBase.Common.Math
Imports System.Windows.Forms
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core
Imports UUBase.RingGeneration

Public Class CopyActiveRing2
  ''' <summary>
  ''' Map keys shared with _global.StringMap, so the checkbox choices carry over to the next time
  ''' the dialog opens.
  ''' </summary>
  Private adjustCollarsOptionStringKey As String
  Private preserveHolesOptionStringKey As String
  ''' <summary>
  ''' Set once in the constructor; read by the confirmation message and by the copy.
  ''' </summary>
  Private sourceRing As RingEntity
  Private _ignoreAfterScenarioNodeEvent As Boolean

  ''' <summary>Copies the active ring set's selected ring.</summary>
  Public Sub New(globalSettings As GlobalSettings, checkActiveRingSet As Boolean)
    Me.New(globalSettings, globalSettings.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing, checkActiveRingSet)
  End Sub

  ''' <summary>
  ''' Copies the ring to the rings ticked in the tree of the project's scenarios and ring sets (the rings of the
  ''' active ring set ticked at first when checkActiveRingSet).
  ''' </summary>
  Public Sub New(globalSettings As GlobalSettings, ring As RingEntity, checkActiveRingSet As Boolean)
    MyBase.New(globalSettings)
    InitializeComponent()
    sourceRing = ring
    ' Prefixed with the class name, e.g. "CopyActiveRing2.AdjustCollars", to keep these entries
    ' apart from other keys in the shared map.
    adjustCollarsOptionStringKey = NameOf(CopyActiveRing2) & ".AdjustCollars"
    preserveHolesOptionStringKey = NameOf(CopyActiveRing2) & ".PreserveHoles"
    ' The copy runs on closing, so every way of closing the form passes through this handler.
    AddHandler Me.FormClosing, AddressOf CopyActiveRing2_FormClosing
    initializeDialog(globalSettings.ActiveProject, ring, checkActiveRingSet)
  End Sub

  Private Sub initializeDialog(proj As Project, activeRing As RingEntity, checkActiveRingSet As Boolean)
    ' The title gets "ringSetId - ringId", e.g. "RS1 - 12", inserted into the resource format.
    Text = String.Format(My.Resources.UI_Strings.str_Copy_Active_Ring, String.Format("{0} - {1}", proj.ActiveScenario.ActiveRingSet.ID, activeRing.Id))

    ' A missing key, or text Boolean.TryParse rejects, leaves the checkbox at its designer
    ' default; the closing handler writes "True"/"False" in the invariant culture.
    If _global.StringMap.ContainsKey(adjustCollarsOptionStringKey) Then
      Dim adjustCollarsText As String = _global.StringMap(adjustCollarsOptionStringKey)
      Dim adjustCollars As Boolean = False
      If Boolean.TryParse(adjustCollarsText, adjustCollars) Then
        AdjustCollarsCheckBox.Checked = adjustCollars
      End If
    End If

    If _global.StringMap.ContainsKey(preserveHolesOptionStringKey) Then
      Dim preserveHolesText As String = _global.StringMap(preserveHolesOptionStringKey)
      Dim preserveHoles As Boolean = False
      If Boolean.TryParse(preserveHolesText, preserveHoles) Then
        PreserveHolesCheckBox.Checked = preserveHoles
      End If
    End If

    ScenariosTree.IsMetric = proj.Metric
    ScenariosTree.CollapseNonActiveScenariosAndStopes = True
    Dim rootNode As Node = ScenariosTree.UpdateTree(proj.ActiveScenario, activeRing)
    If checkActiveRingSet Then
      For Each scenarioNode As Node In rootNode.Nodes
        ' Ticks each top-level node whose text exactly equals the active ring set's ID.
        If String.Compare(proj.ActiveScenario.ActiveRingSet.ID, scenarioNode.Text) = 0 Then
          ScenariosTree.SetNodeCheckbox(scenarioNode, True)
        End If
      Next
    End If
    _ForceOwnerSave = True
  End Sub

  Private Sub ScenariosTree_AfterProjectNodeSelected(sender As Object, e As SelectableRingsStopesTree.AfterScenarioNodeEventArgs) Handles ScenariosTree.AfterProjectNodeSelected
    ' Only ring nodes count: selecting one makes it the selected ring of its own ring set.
    If TypeOf sender Is SelectableRingsStopesTree.RingNode Then
      Dim ringNode As SelectableRingsStopesTree.RingNode = CType(sender, SelectableRingsStopesTree.RingNode)
      ringNode.Ring.RingSet.SelectedRing = ringNode.Ring
    End If
  End Sub

  Private Sub OkRadioButton_Clicked(sender As Object, e As EventArgs) Handles OKButton.Click
    ' With nothing ticked, an error is shown and the dialog stays open.
    If ScenariosTree.GetSelectedRings.Count = 0 Then
      MessageBox.Show(Me, My.Resources.UI_Strings.str_No_destination_ring_selected, My.Resources.UI_Strings.str_Copy_Active_Ring1, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
    Else
      Dim msg As String = String.Format(My.Resources.UI_Strings.str_Do_you_want_to_copy_the_active_ring_to, sourceRing.Id)
      Dim res As DialogResult = MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Copy_Active_Ring1, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

      ' Answering No maps to Cancel and still closes the form, so nothing is copied.
      DialogResult = If(res = DialogResult.Yes, DialogResult.OK, DialogResult.Cancel)
      Me.Close()
    End If
  End Sub


  Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' PageDown/PageUp step through ring nodes; returning True consumes the key.
  ''' </summary>
  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
    If keyData = Keys.PageDown Then
      ScenariosTree.SelectNextRingNode()
      Return True
    End If
    If keyData = Keys.PageUp Then
      ScenariosTree.SelectPreviousRingNode()
      Return True
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  Private Sub CopyActiveRing2_FormClosing(sender As Object, e As FormClosingEventArgs)
    ' Copies only on OK, but the options below are saved however the form closes.
    If DialogResult = DialogResult.OK Then
      copyActiveRingToSelectedRings()
    End If

    If _global.StringMap.ContainsKey(adjustCollarsOptionStringKey) Then
      _global.StringMap(adjustCollarsOptionStringKey) = AdjustCollarsCheckBox.Checked.ToString(CultureInfo.InvariantCulture)
    Else
      _global.StringMap.Add(adjustCollarsOptionStringKey, AdjustCollarsCheckBox.Checked.ToString(CultureInfo.InvariantCulture))
    End If

    If _global.StringMap.ContainsKey(preserveHolesOptionStringKey) Then
      _global.StringMap(preserveHolesOptionStringKey) = PreserveHolesCheckBox.Checked.ToString(CultureInfo.InvariantCulture)
    Else
      _global.StringMap.Add(preserveHolesOptionStringKey, PreserveHolesCheckBox.Checked.ToString(CultureInfo.InvariantCulture))
    End If
  End Sub

  Private Sub copyActiveRingToSelectedRings()
    Dim activeRing = sourceRing
    ' A missing source ring or geometry leaves every destination untouched and the project not
    ' dirty.
    If activeRing IsNot Nothing AndAlso activeRing.Ring IsNot Nothing Then
      Dim selectedRings = ScenariosTree.GetSelectedRings
      If selectedRings IsNot Nothing AndAlso selectedRings.Count <> 0 Then
        ' Computed once for all destinations: maps source coordinates into the frame of its plane
        ' and reference point.
        Dim matrix As UUBase.Matrix4 = UUBase.Common.Math.Geometry.Plane3Extensions.GetTransformationMatrix(activeRing.Ring.plane, activeRing.ReferencePoint)
        ' update ring geometry of selected rings with geometry from active ring
        Dim state = activeRing.EditState
        For Each destRing As RingEntity In selectedRings
          If destRing.Ring IsNot Nothing Then
            ' Each destination has its own plane and reference point, so the inverse is built per
            ' ring.
            Dim inverseMatrix = UUBase.Common.Math.Geometry.Plane3Extensions.GetInverseTransformationMatrix(destRing.getPlane(), destRing.ReferencePoint)
            ' remove all holes from dest ring
            If Not PreserveHolesCheckBox.Checked Then
              destRing.Ring.Holes.Clear()

              If (destRing.Ring.Slot IsNot Nothing) Then
                destRing.Ring.Slot = Nothing
              End If
            End If

            ' copy all holes from source ring to dest ring
            ' adjust holes according to transformation matrix
            For Each holeOfactiveRing In activeRing.Ring.Holes
              ' Source frame to standard frame, then standard frame to the destination frame.
              Dim standardizedGeometry = convert(holeOfactiveRing, matrix)
              Dim newGeometry = convert(standardizedGeometry.Item1, standardizedGeometry.Item2, standardizedGeometry.Item3, inverseMatrix)
              Dim newHole = UUBase.Common.Core.HoleFactory.NewStraightHole(holeOfactiveRing.Id, newGeometry.Item1, newGeometry.Item2, holeOfactiveRing.Radius, holeOfactiveRing.Breakthrough, holeOfactiveRing.Comments, holeOfactiveRing.IsSurveyed)
              ' A carried-over pivot wins; otherwise the destination's pivoting region supplies
              ' the pivot nearest the collar-toe line, added to the ring's pivot list if new.
              If newGeometry.Item3 IsNot Nothing Then
                newHole.PivotPoint = newGeometry.Item3
              Else
                Dim pivoting = destRing.PivotingRegion
                If pivoting IsNot Nothing Then
                  Dim pp = pivoting.FindNearestPivot(New Line(newHole.Collar, newHole.Toe))
                  If pp IsNot Nothing Then
                    newHole.PivotPoint = pp
                    If Not destRing.Ring.PivotPoints.Contains(pp) Then
                      destRing.Ring.PivotPoints.Add(pp)
                    End If
                  End If
                End If
              End If

              ' Holes that end up with no pivot are not added to the destination.
              If newHole.PivotPoint IsNot Nothing Then
                If AdjustCollarsCheckBox.Checked Then
                  ' Recasts the collar along the pivot-to-toe line onto the destination plane; if
                  ' FindCollar gives Nothing the transformed collar stays.
                  Dim newCollar As Point3 = destRing.RingSet.RingGenerator.FindCollar(New Line(newHole.PivotPoint, newHole.Toe), destRing.Ring.plane)
                  If newCollar IsNot Nothing Then
                    newHole.Collar = newCollar
                  End If
                End If

                copyCharges(holeOfactiveRing, newHole)

                destRing.Ring.Holes.Add(newHole)
                If newGeometry.Item3 IsNot Nothing AndAlso Not destRing.Ring.PivotPoints.Contains(newGeometry.Item3) Then
                  destRing.Ring.PivotPoints.Add(newGeometry.Item3)
                End If
              End If
            Next

            destRing.EditState = state
            ' Drops pivots no hole uses any more, then signals the geometry change.
            handleDestinationRing(destRing)
          End If
        Next

        ' Set once after all destinations are done.
        _global.ActiveProject.IsDirty = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Translates and/or rotates the given hole according to the given transformation matrix
  ''' </summary>
  ''' <param name="hole">The hole that has to be transformed</param>
  ''' <param name="matrix">The transformation matrix, in this form (3-by-4 matrix)
  ''' [ xx xy xz x_offset
  '''   yx yy yz y_offset
  '''   zx zy zz z_offset ]
  ''' </param>
  ''' <returns>The rotated/translated collar, toe and pivot points of the given hole</returns>
  Private Function convert(hole As Hole, matrix As UUBase.Matrix4) As Tuple(Of Point3, Point3, Point3)
    If hole Is Nothing Then
      Return Nothing
    End If
    Return Me.convert(hole.Collar, hole.Toe, hole.PivotPoint, matrix)
  End Function
  ''' <summary>
  ''' Returns Nothing when collar or toe is missing; the pivot is optional and stays Nothing when
  ''' absent.
  ''' </summary>
  Private Function convert(collarPoint As Point3, toePoint As Point3, pivotPoint As Point3, matrix As UUBase.Matrix4) As Tuple(Of Point3, Point3, Point3)
    If collarPoint Is Nothing OrElse toePoint Is Nothing Then
      Return Nothing
    Else
      ' Applies the 3-by-4 rows to each point, rotating and offsetting it.
      Dim collar As Point3 = collarPoint.transform(matrix.Rows)
      Dim toe As Point3 = toePoint.transform(matrix.Rows)
      Dim pivot As Point3 = Nothing
      If pivotPoint IsNot Nothing Then
        pivot = pivotPoint.transform(matrix.Rows)
      End If
      Return New Tuple(Of Point3, Point3, Point3)(collar, toe, pivot)
    End If
  End Function

  ''' <summary>
  ''' Rebuilds each charge on the new hole's polyline between the source charge's From and To, so
  ''' positions along the hole are kept while the geometry follows the new hole.
  ''' </summary>
  Private Sub copyCharges(fromHole As Hole, toHole As Hole)
    ' With no source charges, the target's existing charges are left as they are.
    If fromHole Is Nothing OrElse toHole Is Nothing OrElse fromHole.Charges Is Nothing OrElse fromHole.Charges.Count = 0 Then
      Return
    End If
    toHole.Charges.Clear()
    For Each sourceCharge As Charge In fromHole.Charges
      Dim newPoly As Polyline = toHole.Polyline.CloneSection(sourceCharge.From, sourceCharge.To)
      Dim newCharge As New Charge(newPoly, sourceCharge.Explosive, sourceCharge.Radius)
      ' Charges no longer than 0.001 are not added to the hole.
      If newCharge.length > 0.001 Then
        toHole.addCharge(newCharge)
      End If
      For Each pp As PrimingPoint In sourceCharge.primingPoints
        ' Priming points are cloned and re-parented to the new charge.
        Dim newPP As PrimingPoint = pp.Clone(Nothing)
        newPP.Charge = newCharge
        newCharge.primingPoints.Add(newPP)
      Next
    Next
  End Sub

  Private Sub handleDestinationRing(ring As RingEntity)
    If ring IsNot Nothing Then
      RingEntityActions.RemoveUnusedPivots(ring)
      ring.notifyGeometryChange()
    End If
  End Sub

  Private Sub onHelpButtonClicked(sender As Object, e As CancelEventArgs)
    ' Opens the help topic for this dialog.
    AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_COPY_ACTIVE_RING)
  End Sub

End Class
