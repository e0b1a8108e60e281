Imports Aegis.Extensions
Imports calmeZo.GlobalResources
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Rounding
Imports calmeZo.Utilities.DataStructures
Imports UUBase.Common.DataStructures
Imports System.Threading.Tasks

Public Module RingEntityRoundedRotationAngles

    '-------------------------------------------------------------------------------------------------------------------------------
    '                       * * *   Methods to Round All Holes' Rotation Angles to Whole Degrees   * * *
    '-------------------------------------------------------------------------------------------------------------------------------

    Public Enum StartingHole
        <LocalizableDescription("str_Longest_Hole")> Longest
        <LocalizableDescription("str_Middle_Hole")> MiddleHoleNumerical
        <LocalizableDescription("str_Longest_Breakthrough_Hole")> LongestBreakThrough = 3
        <LocalizableDescription("str_Nearest_Angle")> Angle = 4
    End Enum

    Public Class StartingHoleException
        Inherits Exception
    End Class

    Public Class RotationException
        Inherits Exception
    End Class

    ''' <exception cref="StartingHoleException" />
    ''' <exception cref="RotationException" />
    Public Sub UpdateHolesToIntegerRotationAngles(ByVal sourceRingEntity As RingEntity, ByVal startingItem As StartingHole, ByVal optimalToeSpacing As Double, ByVal useSlotAsStartingItem As Boolean, Optional ByVal startingRotationAngle As Double = Double.NaN, Optional ByVal roundTo As Double = 1.0R)

        ' A missing entity or ring returns without any change. A ring with no holes throws
        ' StartingHoleException.
        If sourceRingEntity Is Nothing OrElse sourceRingEntity.Ring Is Nothing Then Return
        Dim bisectedList As BisectedList(Of Object) = getHolesAndSlotBisectedByStartingIndex(sourceRingEntity, startingItem, useSlotAsStartingItem, startingRotationAngle)
        If bisectedList Is Nothing Then
            Throw New StartingHoleException()
        Else
            ' Otherwise, we have a starting point to begin the rotation:
            'Set the slot (if any) at the new rotation
            updateSlotAtIntegerAngle(sourceRingEntity, bisectedList)
            ' The centre has no neighbour yet, so it is simply rounded to the nearest increment.
            ' Every later item picks floor or ceiling by toe spacing against its already updated
            ' neighbour.
            UpdateObjectToIntegerRotationAngle(sourceRingEntity, bisectedList.Center, Nothing, optimalToeSpacing, roundTo)
            Dim pivot As Object = bisectedList.Center
            ' Order matters: pivot moves one step outward each pass, so every hole is spaced from
            ' its inner neighbour, not from the centre.
            For Each item As Object In bisectedList.LeftSide
                UpdateObjectToIntegerRotationAngle(sourceRingEntity, item, pivot, optimalToeSpacing, roundTo)
                pivot = item
            Next
            pivot = bisectedList.Center
            For Each item As Object In bisectedList.RightSide
                UpdateObjectToIntegerRotationAngle(sourceRingEntity, item, pivot, optimalToeSpacing, roundTo)
                pivot = item
            Next
        End If
    End Sub

    ''' <returns> The index of the hole or -2 as the slot or a negative number on error (-1 = no holes on ring, -3 = no starting hole index found) </returns>
    Private Function GetIndexOfStartingHole(ByVal entity As RingEntity, ByVal startingItem As StartingHole, ByVal useSlotAsStartingItem As Boolean, Optional ByVal startingRotationAngle As Double = Double.NaN) As Integer

        ' Return the sought after starting index of the hole.
        If entity Is Nothing OrElse entity.Ring Is Nothing OrElse entity.Ring.Holes Is Nothing OrElse entity.Ring.Holes.Count = 0 Then
            Return -1
        Else
            Dim currentRing As Ring = entity.Ring
            Dim startingHoleIndex As Integer = -1
            ' If we are supposed to use the slot, and there IS a slot, return that...
            If useSlotAsStartingItem AndAlso entity.Ring.Slot IsNot Nothing Then
                ' When the slot is requested and present, it overrides startingItem entirely.
                Return -2
            ElseIf startingItem = StartingHole.Longest Then
                startingHoleIndex = currentRing.GetLongestHoleIndex(True, True)
            ElseIf startingItem = StartingHole.MiddleHoleNumerical Then
                startingHoleIndex = currentRing.GetMiddleHoleNumericallyIndex(True)
            ElseIf startingItem = StartingHole.LongestBreakThrough Then
                startingHoleIndex = currentRing.GetLongestBreakThroughHoleIndex(True)
                ' -1 means no breakthrough hole was found.
                If startingHoleIndex = -1 Then
                    ' No breakthrough hole found: use the longest option.
                    startingHoleIndex = currentRing.GetLongestHoleIndex(True, True)
                End If
            ElseIf startingItem = StartingHole.Angle Then
                ' With the default NaN startingRotationAngle no hole matches, and this ends as -3
                ' and a StartingHoleException.
                startingHoleIndex = GetIndexOfHole(entity, startingRotationAngle, True)
            End If
            ' No starting hole found:
            If startingHoleIndex = -1 Then
                Return -3
            End If
            Return startingHoleIndex
        End If
    End Function

    Private Function getHolesAndSlotBisectedByStartingIndex(ByVal entity As RingEntity, ByVal startingHolePreference As StartingHole, ByVal useSlotAsStartingRotation As Boolean, Optional ByVal startingRotationAngle As Double = Double.NaN) As BisectedList(Of Object)

        ' ARGUMENT CHECK:
        If entity Is Nothing Then
            Return Nothing
        Else
            Dim currentRing As Ring = entity.Ring
            If currentRing Is Nothing OrElse currentRing.Holes Is Nothing OrElse currentRing.Holes.Count = 0 Then
                Return Nothing
            Else
                ' FIND STARTING INDEX:
                Dim startingIndex As Integer = GetIndexOfStartingHole(entity, startingHolePreference, useSlotAsStartingRotation, startingRotationAngle)
                ' -1 means the ring has no holes, so the caller raises StartingHoleException. -3
                ' means holes exist but none matched the preference.
                If startingIndex = -1 Then
                    Return Nothing
                ElseIf startingIndex = -3 Then
                    Throw New StartingHoleException
                Else
                    ' Holes before the starting index (and before the slot if any)
                    Dim leftSide As New List(Of Object)
                    ' Holes to the end of the array (incl. slot if any):
                    Dim rightSide As New List(Of Object)
                    ' Get the starting point
                    Dim startingPointObject As Object
                    If startingIndex = -2 Then
                        startingPointObject = currentRing.Slot
                    Else
                        startingPointObject = currentRing.Holes(startingIndex)
                    End If
                    ' Convert the holes into a list of objects
                    Dim ringObjectList As List(Of Object) = New List(Of Object)
                    ringObjectList.AddRange(currentRing.Holes)
                    ' Add the slot to the list: (If we add it then we need to move it this list according to its index.)
                    '                           (If we put it last, and it has an index in the list other than last, that is bad-bad.)
                    If currentRing.Slot IsNot Nothing Then ringObjectList.Insert(currentRing.Slot.Index, currentRing.Slot)
                    ' Find the position of the starting hole, then split the list around it
                    Dim pastHole As Boolean = False
                    For Each ringObject In ringObjectList
                        ' The match uses reference identity, so the starting object must be the
                        ' same instance held by the ring.
                        If ringObject Is startingPointObject Then
                            pastHole = True
                        ElseIf Not pastHole Then
                            ' Inserting at the front reverses the left side, so it runs outward
                            ' from the centre. This lets each item be fitted against the one just
                            ' processed.
                            leftSide.Insert(0, ringObject)
                        Else
                            ' Put the slot and all subsequent holes in the right:
                            rightSide.Add(ringObject)
                        End If
                    Next
                    ' Bisect the list and return it
                    Return New BisectedList(Of Object)(leftSide, rightSide, startingPointObject)
                End If
            End If
        End If
    End Function

    ''' <param name="rotation"> Rotation measure in radians. </param>
    ''' <returns> The hole index with closest rotation angle.  Returns -1 on error (e.g., no holes.)  Returns -2 if the slot is closest. </returns>
    Private Function GetIndexOfHole(entity As RingEntity, ByVal rotation As Double, Optional ByVal slotAllowed As Boolean = False) As Integer

        If entity Is Nothing OrElse entity.Ring Is Nothing OrElse entity.Ring.Holes Is Nothing OrElse entity.Ring.Holes.Count = 0 Then
            Return -1
        Else
            Dim holeIndex As Integer = -1
            Dim sh As Integer
            ' Find the angle that is the closest to the angle param:
            Dim lastDistance As Double = Double.PositiveInfinity
            For Each ringHole As Hole In entity.Ring.Holes
                Dim currentAngle As Double = ringHole.CalculateRotationAngle
                ' lastDistance holds the best angle found so far, not a distance. Starting at
                ' +Infinity lets the first finite angle win. A NaN rotation never wins, so the
                ' index stays -1.
                If Math.Abs(currentAngle - rotation) < Math.Abs(lastDistance - rotation) Then lastDistance = currentAngle
                ' Equal angles go to the later hole. At 173 a slot tying with the best hole
                ' replaces it.
                If lastDistance = currentAngle Then holeIndex = entity.Ring.Holes.IndexOf(ringHole)
                ' If we found the right hole, be done:
                If rotation = currentAngle Then
                    ' An exact angle match stops the search early. Otherwise the closest index
                    ' found so far is kept.
                    sh = entity.Ring.Holes.IndexOf(ringHole)
                    Return sh
                End If
            Next
            ' If the adjacent slot is closest, return that:
            If slotAllowed AndAlso entity.Ring.Slot IsNot Nothing AndAlso entity.Ring.Slot.Holes IsNot Nothing AndAlso entity.Ring.Slot.Holes.Count > 0 Then
                Dim currentAngle As Double = entity.Ring.Slot.CalculateRingPlaneRotation
                If Math.Abs(currentAngle - rotation) < Math.Abs(lastDistance - rotation) Then lastDistance = currentAngle
                If lastDistance = currentAngle Then holeIndex = -2
                ' See if we can break early:
                If rotation = currentAngle Then Return -2
            End If
            Return holeIndex
        End If
    End Function

    Private Function GetRotation(ByVal objectToExtractFrom As Object) As Double
        If objectToExtractFrom IsNot Nothing AndAlso TypeOf (objectToExtractFrom) Is Hole Then
            Return CType(objectToExtractFrom, Hole).CalculateRotationAngle()
        ElseIf objectToExtractFrom IsNot Nothing AndAlso TypeOf (objectToExtractFrom) Is Slot Then
            Return CType(objectToExtractFrom, Slot).CalculateRingPlaneRotation
        Else
            ' Anything other than a Hole or a Slot, including Nothing, yields NaN.
            Return Double.NaN
        End If
    End Function

    Private Sub UpdateObjectToIntegerRotationAngle(ByVal entity As RingEntity, ByVal currentObject As Object, ByVal lastObject As Object, ByVal optimalToeSpacing As Double, ByVal roundTo As Double)
        Dim pivotCoord As Object = Nothing
        If lastObject Is Nothing Then
            pivotCoord = GetPosition(entity, currentObject, RoundingOptions.RoundToNearest, roundTo)
        Else
            ' Otherwise, use the ceiling and the floor to get our optimal toe spacing
            Dim ceiling As Object = GetPosition(entity, currentObject, RoundingOptions.Ceiling, roundTo)
            Dim floor As Object = GetPosition(entity, currentObject, RoundingOptions.Floor, roundTo)
            ' Perform check to ensure we are at the desired toe spacing
            Dim ceilingDistance As Double = Math.Abs(GetToeSpacing(ceiling, lastObject) - optimalToeSpacing)
            Dim floorDistance As Double = Math.Abs(GetToeSpacing(floor, lastObject) - optimalToeSpacing)
            ' Ties and NaN spacings fall to the floor position. If both candidates are Nothing,
            ' UpdateObject throws RotationException.
            pivotCoord = If(ceilingDistance < floorDistance, ceiling, floor)
        End If
        UpdateObject(currentObject, pivotCoord, entity)
    End Sub

    Private Sub UpdateObject(ByVal object1 As Object, ByVal object2 As Object, entity As RingEntity)
        If entity Is Nothing OrElse entity.Ring Is Nothing Then Throw New RotationException
        If TypeOf object1 Is Hole AndAlso TypeOf object2 Is Hole Then
            ' Only the rounded clone's rotation angle is used. The ring's own hole instance is the
            ' one moved.
            updateHole(CType(object1, Hole), CType(object2, Hole).CalculateRotationAngle(False), entity)
        ElseIf TypeOf object1 Is Slot AndAlso TypeOf object2 Is Slot Then
            updateSlot(CType(object1, Slot), CType(object2, Slot), entity)
        Else
            Throw New RotationException
        End If
    End Sub

    Private Sub updateHole(ByVal currentObject As Hole, ByVal rotationAngle As Double, ByVal entity As RingEntity)

        If entity.RingSet Is Nothing OrElse entity.RingSet.Scenario Is Nothing OrElse entity.RingSet.Scenario.Project Is Nothing OrElse entity.Ring Is Nothing OrElse entity.Ring.plane Is Nothing OrElse entity.PivotingRegion Is Nothing OrElse currentObject Is Nothing Then Throw New RotationException
        Dim holeLine As New Line(currentObject.Collar, currentObject.Toe)
        Dim pivotPoint As Point3 = entity.PivotingRegion.FindPivotOnLine(holeLine)
        Dim holePivotPoint As Point3 = entity.GetRingPivotForHolePivot(pivotPoint)
        currentObject.PivotPoint = holePivotPoint
        Dim backupHole As Hole = Nothing

        'Make a clone here since the following statements ultimately affect the charges
        backupHole = currentObject.Clone()

        ' Correct for perfectly vertical or horizontal holes
        If Math.Abs(4.71239 - rotationAngle) < 0.0001 Then
            rotationAngle -= 0.0001
        ElseIf Math.Abs(1.5708 - rotationAngle) < 0.0001 Then
            rotationAngle -= 0.0001
        ElseIf Math.Abs(3.14159 - rotationAngle) < 0.0001 Then
            rotationAngle -= 0.0001
        ElseIf Math.Abs(rotationAngle) < 0.0001 Then
            rotationAngle -= 0.0001
        End If

        Dim ringPlane As Plane3 = entity.Ring.plane
        ' The ring plane normal must not be parallel to Vector3.Up, or this cross product is zero
        ' and has no direction.
        Dim rotOffAxis As Vector3 = Vector3.Up.crossProduct(ringPlane.normal).norm()
        Dim rotOnAxis As Vector3 = ringPlane.normal.crossProduct(rotOffAxis).norm()

        ' An angle of 0 points along rotOnAxis, and increasing angles turn toward -rotOffAxis. For
        ' example, 90° gives roughly -rotOffAxis.
        Dim originalRay As New Line(holePivotPoint, Math.Cos(rotationAngle) * rotOnAxis + (-Math.Sin(rotationAngle)) * rotOffAxis)

        Dim voidsIn As IEnumerable(Of AegisMesh) = entity.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)

        ' The task is waited on through Result, so this runs synchronously. Failures surface
        ' wrapped in an AggregateException.
        Dim allVoidSegsInPlane As List(Of LineSegment) = Task(Of List(Of LineSegment)).Factory.StartNew(Function()

                                                                                                            Return Mesh.getSegments(entity.Ring.plane, voidsIn)
                                                                                                        End Function).Result

        Dim newPositiveLimits = LineSegment.getPositiveComponents(originalRay, allVoidSegsInPlane, False, 0.00001)

        ' The collar is moved to the first limit returned along the ray from the pivot.
        currentObject.Collar = originalRay.getPointAt(newPositiveLimits(0))
        ' The hole keeps its length: the toe is the collar plus length times the unit direction.
        Dim unscaledDirection As Vector3 = currentObject.length * originalRay.Direction.norm()
        currentObject.Toe = currentObject.Collar + unscaledDirection
        'Retrigger the update holes events
        entity.HolesManuallyChanged(Nothing)
        ' The change event has already run, so the charges from before the move are copied back
        ' onto the hole.
        currentObject.Charges.ReplaceChargesFrom(backupHole.Charges)

    End Sub

    Private Sub updateSlot(ByVal currentObject As Slot, ByVal lastObject As Slot, entity As RingEntity)
        If currentObject Is Nothing OrElse lastObject Is Nothing OrElse entity Is Nothing Then Throw New RotationException
        ' The ring takes the newly built rounded slot instance in place of its current one.
        entity.Ring.Slot = lastObject
        entity.SlotManuallyChanged()
    End Sub

    ''' <param name="a">: Either a hole or a slot.</param>
    ''' <param name="b">: Either a hole or a slot.</param>
    Private Function GetToeSpacing(ByVal a As Object, ByVal b As Object) As Double
        ' TypeOf is False for Nothing, so this test needs no separate null check.
        If TypeOf a Is Hole AndAlso TypeOf b Is Hole Then
            Return CType(a, Hole).CalculateToeSpacing(CType(b, Hole))
        End If
        Dim currentHole As Hole = Nothing
        Dim currentSlot As Slot = Nothing
        If a Is Nothing OrElse b Is Nothing Then
            Return Double.NaN
        ElseIf TypeOf a Is Hole AndAlso TypeOf b Is Slot Then
            currentHole = CType(a, Hole)
            currentSlot = CType(b, Slot)
        ElseIf TypeOf a Is Slot AndAlso TypeOf b Is Hole Then
            currentHole = CType(b, Hole)
            currentSlot = CType(a, Slot)
        End If
        If currentSlot Is Nothing OrElse currentHole Is Nothing Then
            Return Double.NaN
        End If
        Dim minimumSpacing As Double = Double.PositiveInfinity
        ' For a hole next to a slot, the spacing is the nearest of the slot's holes. A slot with
        ' no holes gives +Infinity.
        For Each slotHole In currentSlot.Holes
            minimumSpacing = Math.Min(slotHole.CalculateToeSpacing(currentHole), minimumSpacing)
        Next
        Return minimumSpacing
    End Function

    ''' <param name="roundTo">: A double representing a rounding increment to round to.  For example, to round to whole degrees, use value 1.0R. </param>
    ''' <param name="roundingOption">: Indicates whether to round-to-nearest, floor, or ceiling.</param>
    Private Function GetPosition(ByVal entity As RingEntity, ByVal currentObject As Object, ByVal roundingOption As RoundingOptions, ByVal roundTo As Double) As Object
        ' Any non-hole, including Nothing, is treated as the ring's slot.
        Dim sourceHole As Hole = TryCast(currentObject, Hole)
        'If the hole is not nothing
        If sourceHole IsNot Nothing Then
            Return GetPositionOfHole(entity, sourceHole, roundingOption, roundTo)
        Else
            ' Set the slot (if any) at the rounded angle
            Return GetPositionOfRingObject(entity, roundingOption, roundTo)
        End If
    End Function

    Private Function GetPositionOfHole(entity As RingEntity, ByVal sourceHole As Hole, ByVal roundingOption As RoundingOptions, ByVal roundTo As Double) As Hole

        If entity Is Nothing Then Return Nothing
        If sourceHole Is Nothing Then Return Nothing

        Dim startingPoint As Point3 = sourceHole.PivotPoint

        Dim clone As Hole
        Dim newRot As Double
        Dim roundedRotation As Double
        Dim pivot As Point3

        ' Without a stored pivot, the pivot is taken where the hole line meets the pivoting
        ' region.
        If startingPoint Is Nothing AndAlso entity IsNot Nothing AndAlso entity.PivotingRegion IsNot Nothing Then
            startingPoint = entity.PivotingRegion.FindPivotOnLine(New Line(sourceHole.Collar, sourceHole.Toe))
        End If
        If startingPoint Is Nothing Then Return Nothing

        ' The trial rotation is applied to a copy, so the source hole keeps its geometry until
        ' UpdateObject commits a choice.
        clone = UUBase.Common.Core.HoleFactory.BinaryStreamClone(sourceHole)
        If clone Is Nothing Then Return Nothing
        ' The copy is measured in the ring of the hole it stands for.
        clone.Ring = sourceHole.Ring

        Dim rounder As New Rounding(roundingOption, roundTo)

        newRot = Angles.Radians2Degrees(sourceHole.CalculateRotationAngle())
        roundedRotation = Angles.Degrees2Radians(rounder.Round(newRot))
        ' The rotation is rounded in degrees and converted back to radians. For example, 47.6°
        ' floors to 47 and ceils to 48 with roundTo 1.0, or gives 47.5 and 48.0 with 0.5.
        clone.UpdateRotationKeepPivotNoReload(roundedRotation, entity)

        pivot = entity?.PivotingRegion?.FindPivotOnLine(New Line(clone.Collar, clone.Toe))

        If pivot Is Nothing Then Return Nothing
        ' Rounding must leave the pivot within 0.00001 of where it started. Otherwise Nothing is
        ' returned, and the caller ends in RotationException.
        If Not pivot.EffectivelyEqualValue(startingPoint, 0.00001) Then Return Nothing
        Return clone

    End Function

    Private Function GetPositionOfRingObject(entity As RingEntity, ByVal roundingOption As RoundingOptions, ByVal roundTo As Double) As Slot
        If entity Is Nothing OrElse entity.Ring Is Nothing OrElse entity.Ring.Slot Is Nothing Then Return Nothing
        ' Otherwise, create a slot with rounded rotation angle desired:
        Dim rounder As New Rounding(roundingOption, roundTo)
        Dim newRot As Double = Angles.Radians2Degrees(entity.Ring.Slot.CalculateRingPlaneRotation())
        Dim roundedRotation As Double = Angles.Degrees2Radians(rounder.Round(newRot))
        ' A new slot is built at the rounded angle rather than rotating the existing one. Nothing
        ' comes back if the factory gives Nothing.
        Dim newSlot As Slot = SlotFactory.NewSlotAtRotation(entity, roundedRotation)
        If newSlot Is Nothing Then
            Return Nothing
        End If
        Return newSlot
    End Function

    Private Sub updateSlotAtIntegerAngle(ByVal entity As RingEntity, ByVal bisectedList As BisectedList(Of Object))
        ' Convert center from object to Hole or Slot object:
        Dim centerIsHole As Boolean = bisectedList.Center.GetType() Is GetType(Hole)
        Dim currentObject As Hole = Nothing
        Dim center As Slot = Nothing
        If centerIsHole Then
            currentObject = CType(bisectedList.Center, Hole)
        Else
            center = CType(bisectedList.Center, Slot)
        End If

        updateSlotAtIntegerAngle(bisectedList.LeftSide)
        updateSlotAtIntegerAngle(bisectedList.RightSide)
    End Sub

    Private Sub updateSlotAtIntegerAngle(ByVal side As List(Of Object))
        If side IsNot Nothing OrElse side.Count <> 0 Then
            For Each obj As Object In side
                Dim isHole As Boolean = obj.GetType() Is GetType(Hole)
                Dim currentObject As Hole = Nothing
                Dim currentObjectSlot As Slot = Nothing
                If isHole Then
                    currentObject = CType(obj, Hole)
                Else
                    currentObjectSlot = CType(obj, Slot)
                End If
            Next
        End If
    End Sub

End Module
