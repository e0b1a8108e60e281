' Extension methods on RingEntity that collect a ring's holes, charges, explosives, primer and
' detonator names, pivots, collars and toes, and answer blast-membership and selection questions.
' Most of them join the ring's main holes with the holes of its Slot when one exists, with main
' holes first. Several methods chain together. GetCharges goes through GetAllHoles, which writes
' scenario, ring set and ring IDs into each hole's Tag, and the primer lookups go through
' GetCharges, so reading primer names also rewrites hole tags. The projection methods cast lines
' in the ring plane from a centroid against the project's Void meshes. Missing inputs give an
' empty collection, Nothing or False, and which one varies by method.
#Region "Imports"

Imports Aegis.Extensions
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

#End Region

Public Module RingEntityAccessors

#Region "Sorting Angle"

	<Runtime.CompilerServices.Extension()>
	Public Function GetSortingAngle(ring_entity As RingEntity, obj As Object, Optional angleWith As UUBase.Common.Core.HoleExtensions.AngleWith = UUBase.Common.Core.HoleExtensions.AngleWith.StartOfHole) As Double
		' Select Case True runs the first Case whose TypeOf test holds. Any other type, or
		' Nothing, falls through to NaN, so callers sorting by this value must handle NaN.
		Select Case True
			Case TypeOf obj Is UUBase.Common.Core.Hole
				Dim hole = TryCast(obj, UUBase.Common.Core.Hole)
				If hole IsNot Nothing Then Return hole.GetSortingAngle(ring_entity, angleWith)
			Case TypeOf obj Is UUBase.Common.Core.Slot
				Dim slot = TryCast(obj, UUBase.Common.Core.Slot)
				' A slot has no single angle of its own, so it is represented by the average angle
				' of its holes, measured from the same angleWith reference.
				If slot IsNot Nothing Then Return slot.GetAverageSlotHoleAngle(ring_entity, angleWith)
		End Select
		Return Double.NaN
	End Function

#End Region

#Region "Explosives en Ring Entity"

	<Runtime.CompilerServices.Extension()>
	Public Function GetAllExplosives(re As RingEntity) As List(Of UUBase.Common.Core.Explosive)
		Dim allExplosives As New List(Of UUBase.Common.Core.Explosive)()
		' An empty list is returned rather than Nothing, so GetDelimitedExplosives can join it
		' directly and yield an empty string.
		If re Is Nothing OrElse re.Ring Is Nothing Then Return allExplosives
		For Each hole In re.Ring.Holes
			For Each e As UUBase.Common.Core.Charge In hole.Charges
				' List.Contains uses the Explosive's own equality, so each explosive appears once,
				' in order of first use: main holes first, then slot holes.
				If Not allExplosives.Contains(e.Explosive) Then allExplosives.Add(e.Explosive)
			Next
		Next
		If re.Ring.Slot Is Nothing = False Then
			For Each hole In re.Ring.Slot.Holes
				For Each e As UUBase.Common.Core.Charge In hole.Charges
					If Not allExplosives.Contains(e.Explosive) Then allExplosives.Add(e.Explosive)
				Next
			Next
		End If
		Return allExplosives
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetDelimitedExplosives(re As RingEntity, Optional delimiter As String = ";") As String
		Dim explosiveList As List(Of UUBase.Common.Core.Explosive) = re.GetAllExplosives()
		Dim explosiveIdList As New List(Of String)()
		For Each explosive In explosiveList
			explosiveIdList.Add(explosive.ID)
		Next
		' For explosives with IDs A and B and the default delimiter, the result is "A;B".
		Return String.Join(delimiter, explosiveIdList.ToArray())
	End Function

#End Region

#Region "Holes"

	<Runtime.CompilerServices.Extension()>
	Public Function GetLengthByRadius(re As RingEntity) As Dictionary(Of Double, Double)
		' Keys are compared through a comparer built with tolerance 0.0001, so radii that it
		' treats as equal share one entry instead of creating near-duplicate keys.
		Dim hLength = New Dictionary(Of Double, Double)(New calmeZo.Utilities.EqualityComparers.DoubleEqualityComparer(0.0001))

		If re Is Nothing OrElse re.Ring Is Nothing Then Return hLength
		For Each hole In re.Ring.Holes
			If Not hLength.ContainsKey(hole.Radius) Then
				hLength.Add(hole.Radius, hole.Length)
			Else
				' Lengths add up per radius: two holes of radius 0.05 and lengths 10 and 12 give
				' the entry 0.05 → 22, and slot holes add into the same entries.
				hLength(hole.Radius) = hLength(hole.Radius) + hole.Length
			End If
		Next

		If re.Ring.Slot Is Nothing = False Then
			For Each hole In re.Ring.Slot.Holes
				If Not hLength.ContainsKey(hole.Radius) Then
					hLength.Add(hole.Radius, hole.Length)
				Else
					hLength(hole.Radius) = hLength(hole.Radius) + hole.Length
				End If
			Next
		End If
		Return hLength
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetUniqueDetonatorNames(re As RingEntity) As HashSet(Of String)
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New HashSet(Of String)()
		Dim uniqueDeto = re.Ring.Holes.GetUniqueDetonatorNames()
		' Nothing from the collection helper is passed straight on as Nothing, which is different
		' from the empty set returned when there is no ring.
		If uniqueDeto Is Nothing Then Return Nothing

		If re.Ring.Slot Is Nothing = False Then
			Dim slotUniqueDeto = re.Ring.Slot.Holes.GetUniqueDetonatorNames()
			If slotUniqueDeto Is Nothing Then Return Nothing
			' UnionWith changes the set returned for the main holes in place, adding the slot
			' names and dropping duplicates.
			uniqueDeto.UnionWith(slotUniqueDeto)
		End If

		Return uniqueDeto
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetUniquePrimerNames(re As RingEntity, blastId As Integer) As HashSet(Of String)
		' blastId values below -1 are rejected, and -1 itself is let through to the filter below.
		' Although re.Ring is not checked here, GetCharges returns an empty list when it is
		' missing.
		If blastId < -1 OrElse re Is Nothing OrElse re.RingSet Is Nothing OrElse re.RingSet.Scenario Is Nothing Then Return New HashSet(Of String)()
		Dim uniquePrimer = re.GetCharges.Where(Function(c) c.BlastId = blastId).GetUniquePrimerNames()

		Return uniquePrimer
	End Function

	''' <summary>The names of the primers the charges' priming points use.</summary>
	<Runtime.CompilerServices.Extension()>
	Public Function GetUniquePrimerNames(charges As IEnumerable(Of UUBase.Common.Core.Charge)) As HashSet(Of String)
		' Priming points without a Primer are skipped. The HashSet uses default string equality,
		' so names that differ only in case are kept as separate entries.
		Return New HashSet(Of String)(charges.SelectMany(Function(c) c.primingPoints).Where(Function(p) p.Primer IsNot Nothing).Select(Function(p) p.Primer.Name))
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetUniquePrimerNames(re As RingEntity) As HashSet(Of String)
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New HashSet(Of String)()
		Return re.GetCharges.GetUniquePrimerNames()
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetUniquePrimerNamesList(re As RingEntity, Optional separator As String = "; ") As String
		Dim ring As UUBase.Common.Core.Ring = If(re IsNot Nothing, re.Ring, Nothing)
		' A missing ring gives the error text from the UI resources, while a Nothing set of names
		' gives an empty string. Callers can therefore tell the two cases apart.
		If ring Is Nothing Then Return My.Resources.UI_Strings.str_Error
		Dim primerNames = re.GetUniquePrimerNames()
		If primerNames Is Nothing Then Return String.Empty
		Return primerNames.GetSeparatedList(separator)
	End Function

	''' <summary>
	''' Devuelve la lista de todos los taladros, formada por los taladros de la malla principal, y de la
	''' túnel, si está definido (usualmente en rozas o destrosas)
	''' </summary>
	<Runtime.CompilerServices.Extension()>
	Public Function GetAllHoles(re As RingEntity) As List(Of UUBase.Common.Core.Hole)
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New List(Of UUBase.Common.Core.Hole)()
		If re.Ring Is Nothing Then Return New List(Of UUBase.Common.Core.Hole)()
		Dim noMainHoles As Boolean = re.Ring.Holes Is Nothing OrElse re.Ring.Holes.Count = 0
		' These flags exist only so that an early empty result can be returned before anything is
		' allocated or tagged.
		Dim noSlotHoles As Boolean = re.Ring.Slot Is Nothing OrElse re.Ring.Slot.Holes.Count = 0
		If noMainHoles AndAlso noSlotHoles Then Return New List(Of UUBase.Common.Core.Hole)()

		Dim allHoles As New List(Of UUBase.Common.Core.Hole)()
		If re.Ring.Holes IsNot Nothing AndAlso re.Ring.Holes.Count > 0 Then allHoles.AddRange(re.Ring.Holes)
		If re.Ring.Slot IsNot Nothing AndAlso re.Ring.Slot.Holes IsNot Nothing AndAlso re.Ring.Slot.Holes.Count > 0 Then allHoles.AddRange(re.Ring.Slot.Holes)

		If allHoles.Count > 0 Then
			For Each h As UUBase.Common.Core.Hole In allHoles
				Dim scenario_id = If(re.RingSet IsNot Nothing AndAlso
					re.RingSet.Scenario IsNot Nothing, re.RingSet.Scenario.ID, String.Empty)
				Dim ringset_id = If(re.RingSet IsNot Nothing, re.RingSet.ID, String.Empty)
				Dim ring_id = re.Id
				' Every call overwrites each hole's Tag with the tuple (scenario ID, ring set ID,
				' ring ID). Missing parents become empty strings, so the tuple always has three
				' members.
				h.Tag = New Tuple(Of String, String, String)(scenario_id, ringset_id, ring_id)
			Next
		End If

		Return allHoles
	End Function

#End Region

#Region "Collar"

	<Runtime.CompilerServices.Extension()>
	Public Function GetAllCollars(re As RingEntity) As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole))
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole))()
		' Because of the check above, this line is never reached with a null Ring. With no main
		' holes the method returns Nothing, even when the slot has holes.
		If re.Ring Is Nothing Then Return Nothing
		If re.Ring.Holes Is Nothing OrElse re.Ring.Holes.Count = 0 Then Return Nothing

		Dim allCollars = New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole))()
		For Each h In re.Ring.Holes
			' Each tuple holds the collar point, the owning ring entity and the hole, so a picked
			' point can be traced back to its hole and ring.
			Dim p = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole)(h.Collar, re, h)
			allCollars.Add(p)
		Next
		If re.Ring.Slot IsNot Nothing AndAlso re.Ring.Slot.Holes IsNot Nothing Then
			For Each h In re.Ring.Slot.Holes
				Dim p = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole)(h.Collar, re, h)
				allCollars.Add(p)
			Next
		End If

		Return allCollars
	End Function

#End Region

#Region "Pivot"

	<Runtime.CompilerServices.Extension()>
	Public Function GetAllPivots(re As RingEntity) As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity))
		If re.Ring Is Nothing Then Return Nothing
		' Returns Nothing when the ring's GetPivotCount is zero, so slot pivots are not reported
		' in that case either.
		If re.Ring.GetPivotCount() = 0 Then Return Nothing

		Dim uniquePivots As New List(Of UUBase.Common.Math.Geometry.Point3)()
		For Each p As UUBase.Common.Math.Geometry.Point3 In re.Ring.PivotPoints
			' Main-ring pivots are de-duplicated using Point3 equality. Slot pivots are appended
			' afterwards as they are, so they may repeat main pivots or each other.
			If Not uniquePivots.Contains(p) Then uniquePivots.Add(p)
		Next
		Dim allPivots As New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity))()
		For Each p As UUBase.Common.Math.Geometry.Point3 In uniquePivots
			Dim t = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity)(p, re)
			allPivots.Add(t)
		Next
		If re.Ring.Slot IsNot Nothing Then
			For Each p As UUBase.Common.Math.Geometry.Point3 In re.Ring.Slot.PivotPoints
				Dim t = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity)(p, re)
				allPivots.Add(t)
			Next
		End If

		Return allPivots
	End Function

#End Region

#Region "Toe"

	<Runtime.CompilerServices.Extension()>
	Public Function GetAllHoleToes(re As RingEntity) As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole))
		If re.Ring Is Nothing Then Return Nothing
		' Like GetAllCollars, no main holes means Nothing, and slot toes are only added after at
		' least one main hole has been found.
		If re.Ring.Holes Is Nothing OrElse re.Ring.Holes.Count = 0 Then Return Nothing

		Dim allToes = New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole))()
		For Each h In re.Ring.Holes
			Dim p = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole)(h.Toe, re, h)
			allToes.Add(p)
		Next
		If re.Ring.Slot IsNot Nothing AndAlso re.Ring.Slot.Holes IsNot Nothing Then
			For Each h In re.Ring.Slot.Holes
				Dim p = New Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, UUBase.Common.Core.Hole)(h.Toe, re, h)
				allToes.Add(p)
			Next
		End If

		Return allToes
	End Function

#End Region

#Region "Projections"

	''' <summary>
	''' The offsets along the line where it crosses the meshes in the plane, sorted; unless
	''' includeNegative, only those ahead of the line's origin.
	''' </summary>
	Private Function GetAABBIntersectionOffsets(meshes As IEnumerable(Of AegisMesh), line As Line, plane As Plane3, includeNegative As Boolean) As SortedSet(Of Double)
		' The final flag asks for positive components only unless includeNegative is set, with
		' 0.00001 as the tolerance. The result is a SortedSet, so the smallest offset is always
		' first.
		Return LineSegment.getPositiveComponents(line, Mesh.getSegments(plane, meshes), Not includeNegative, 0.00001)
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetCentroidsProjectedToWalls(ring As RingEntity, centroid As Point3) As List(Of Point3)
		Dim projectionPoints = New List(Of Point3)()
		If ring Is Nothing OrElse ring.RingSet Is Nothing OrElse ring.RingSet.Scenario Is Nothing Then Return projectionPoints

		' Vamos a obtener las mallas

		Dim meshes As IEnumerable(Of AegisMesh) = ring.RingSet.Scenario.Project.GetAllMeshesOfType(
			AegisMesh.MeshType.Void)

		Dim leftProjected As SortedSet(Of Double)
		Dim rightProjected As SortedSet(Of Double)

		' Ahora tenemos que proyectar los centroides a las paredes izquierda y derecha

		If centroid Is Nothing Then Return Nothing

		If meshes Is Nothing OrElse meshes.Count = 0 Then Return projectionPoints
		If ring.Ring Is Nothing OrElse ring.Ring.plane Is Nothing Then Return projectionPoints

		Dim projectingCoordinates = New CoordinatePlane3(ring.Ring.plane)
		' uVector is the in-plane horizontal axis of the ring plane, so the two lines run from the
		' centroid toward opposite walls.
		Dim leftLine As Line = New Line(centroid, projectingCoordinates.uVector) ' P0 + t * v0
		Dim rightLine As Line = New Line(centroid, -1.0 * projectingCoordinates.uVector) ' Cambiamos el sentido del vector director

		leftProjected = GetAABBIntersectionOffsets(meshes, leftLine, projectingCoordinates, False)
		rightProjected = GetAABBIntersectionOffsets(meshes, rightLine, projectingCoordinates, False)

		' Esto puede arrojar resultados en los que no hay intersección, a veces porque el sentido es el opuesto, y otras porque efectivamente no hay tal intersección. En estos casos se vuelve a intentar con la dirección opuesta.

		If leftProjected Is Nothing OrElse leftProjected.Count = 0 Then

			' When no crossing is found ahead of the centroid, the line is rebuilt along -uVector
			' and searched again. If that also finds nothing, both points are dropped.
			leftLine = New Line(centroid, -1.0 * projectingCoordinates.uVector) : leftProjected = GetAABBIntersectionOffsets(meshes, leftLine, projectingCoordinates, False)
			If leftProjected Is Nothing OrElse leftProjected.Count = 0 Then Return projectionPoints

		End If

		' The right side is rebuilt and searched again the same way. A miss there returns an empty
		' list even though the left point was found.
		If rightProjected Is Nothing OrElse rightProjected.Count = 0 Then

			rightLine = New Line(centroid, -1.0 * projectingCoordinates.uVector) : rightProjected = GetAABBIntersectionOffsets(meshes, rightLine, projectingCoordinates, False)
			If rightProjected Is Nothing OrElse rightProjected.Count = 0 Then Return projectionPoints

		End If

		' Element 0 is the nearest crossing. If the left offsets are {2.5, 7.0}, the left point is
		' centroid + 2.5·uVector.
		Dim left As Point3 = leftLine.getPointAt(leftProjected.ElementAtOrDefault(0))
		Dim right As Point3 = rightLine.getPointAt(rightProjected.ElementAtOrDefault(0))

		' The result always holds exactly two points, in the order left then right, or no points
		' at all.
		projectionPoints.AddRange({left, right})

		Return projectionPoints
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetCentroidsProjectedToCeilingAndFloor(ring As RingEntity, centroid As Point3) As List(Of Point3)
		Dim projectionPoints = New List(Of Point3)()
		If ring Is Nothing OrElse ring.RingSet Is Nothing OrElse ring.RingSet.Scenario Is Nothing Then Return projectionPoints

		' Vamos a obtener las mallas

		Dim meshes As IEnumerable(Of AegisMesh) = ring.RingSet.Scenario.Project.GetAllMeshesOfType(
			AegisMesh.MeshType.Void)

		Dim leftProjected As SortedSet(Of Double)
		Dim rightProjected As SortedSet(Of Double)

		If centroid Is Nothing Then Return Nothing

		If meshes Is Nothing OrElse meshes.Count = 0 Then Return projectionPoints
		If ring.Ring Is Nothing OrElse ring.Ring.plane Is Nothing Then Return projectionPoints

		Dim projectingCoordinates = New CoordinatePlane3(ring.Ring.plane)
		' This follows the same steps as GetCentroidsProjectedToWalls, but along vVector, the ring
		' plane's second axis, so the two hits land on ceiling and floor.
		Dim leftLine As Line = New Line(centroid, projectingCoordinates.vVector) ' P0 + t * v0
		Dim rightLine As Line = New Line(centroid, -1.0 * projectingCoordinates.vVector) ' Cambiamos el sentido del vector director

		leftProjected = GetAABBIntersectionOffsets(meshes, leftLine, projectingCoordinates, False)
		rightProjected = GetAABBIntersectionOffsets(meshes, rightLine, projectingCoordinates, False)

		' Esto puede arrojar resultados en los que no hay intersección, a veces porque el sentido es el opuesto, y otras porque efectivamente no hay tal intersección. En estos casos se vuelve a intentar con la dirección opuesta.

		If leftProjected Is Nothing OrElse leftProjected.Count = 0 Then

			leftLine = New Line(centroid, -1.0 * projectingCoordinates.vVector) : leftProjected = GetAABBIntersectionOffsets(meshes, leftLine, projectingCoordinates, False)
			If leftProjected Is Nothing OrElse leftProjected.Count = 0 Then Return projectionPoints

		End If

		If rightProjected Is Nothing OrElse rightProjected.Count = 0 Then

			rightLine = New Line(centroid, -1.0 * projectingCoordinates.vVector) : rightProjected = GetAABBIntersectionOffsets(meshes, rightLine, projectingCoordinates, False)
			If rightProjected Is Nothing OrElse rightProjected.Count = 0 Then Return projectionPoints

		End If

		' The first point is along +vVector (or the reversed direction after a retry), and the
		' second is along the opposite direction. Each is the nearest crossing on its line.
		Dim left As Point3 = leftLine.getPointAt(leftProjected.ElementAtOrDefault(0))
		Dim right As Point3 = rightLine.getPointAt(rightProjected.ElementAtOrDefault(0))

		projectionPoints.AddRange({left, right})

		Return projectionPoints

	End Function


#End Region

#Region "Sort Holes"

	<Runtime.CompilerServices.Extension()>
	Public Function GetHoleClosestToGivenRotation(ByVal re As RingEntity, ByVal angle As Double) As UUBase.Common.Core.Hole
		Dim minDiff = Double.PositiveInfinity
		' Starts from the first hole, so the result is Nothing only when the ring has no holes. If
		' every difference is NaN, the first hole is returned.
		Dim targetHole As UUBase.Common.Core.Hole = re.Ring.Holes.FirstOrDefault()
		For Each hole As UUBase.Common.Core.Hole In re.Ring.Holes
			Dim diff = Math.Abs(hole.CalculateRotationAngle() - angle)
			' The comparison is strict, so on ties the earlier hole wins. For rotation angles 10,
			' 40 and 80 with a target of 50, the differences are 40, 10 and 30, and the hole at 40
			' is chosen.
			If Not diff < minDiff Then Continue For
			minDiff = diff
			targetHole = hole
		Next
		Return targetHole
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function GetSortedPivotPoints(ByVal re As RingEntity, Optional ByVal reverse As Boolean = False, Optional ByVal includeSlotPivots As Boolean = False) As List(Of Point3)
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New List(Of Point3)()

		' Copying into a new list keeps the sort below from reordering the ring's own PivotPoints.
		Dim pivots As List(Of Point3) = If(re.Ring.PivotPoints Is Nothing, New List(Of Point3)(),
										New List(Of Point3)(re.Ring.PivotPoints))

		If includeSlotPivots Then
			Dim slotPivots As List(Of Point3) = re.Ring.Slot?.PivotPoints
			If slotPivots IsNot Nothing Then pivots.AddRange(re.Ring.Slot.PivotPoints)
		End If

		' Pivots are ordered by distance from the global origin, not from the ring's reference
		' point. Distances 5, 2 and 9 sort as 2, 5, 9, and equal distances may end up in any order
		' because List.Sort is not stable.
		pivots.Sort(Function(p1, p2)
						Dim c = Point3.Origin
						Dim d1 = Point3.distanceBetween(p1, c)
						Dim d2 = Point3.distanceBetween(p2, c)
						Return d1.CompareTo(d2)
					End Function)
		' reverse turns the order into farthest-first.
		If reverse Then pivots.Reverse()
		Return pivots
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function FindPivot(ByVal re As RingEntity, ByVal hole As UUBase.Common.Core.Hole) As UUBase.Common.Math.Geometry.Point3
		If re Is Nothing Then Return Nothing
		If re.Ring Is Nothing OrElse hole Is Nothing Then Return Nothing
		Dim resultPivot As UUBase.Common.Math.Geometry.Point3 = Nothing

		Dim min = Double.PositiveInfinity
		' Slot pivots are included here. Because the comparison below is strict, a tie keeps the
		' pivot nearest the origin in this sorted order.
		For Each pivot In re.GetSortedPivotPoints(includeSlotPivots:=True)
			' The distance is measured from the pivot to the hole's polyline, not to its collar.
			' The pivot closest to the hole's path wins, and the result is Nothing when there are
			' no pivots.
			Dim distAlongHole = hole.Polyline.CalculateDistance(pivot)
			If Not distAlongHole < min Then Continue For
			min = distAlongHole
			resultPivot = pivot
		Next

		Return resultPivot
	End Function

	''' <summary>
	''' Devuelve una lista ordenada por posición en el plano del anillo, respecto a una referencia arbitraria *UNA SOLA VIEW*
	''' </summary>
	<Runtime.CompilerServices.Extension()>
	Public Function GetSortedHoles(ByVal re As RingEntity, Optional ByVal clockwise As Boolean = True, Optional ByVal include_slot_holes As Boolean = False) As List(Of UUBase.Common.Core.Hole)
		Dim list As List(Of UUBase.Common.Core.Hole) = New List(Of UUBase.Common.Core.Hole)(re.Ring.Holes)
		If include_slot_holes Then
			If re.Ring IsNot Nothing AndAlso re.Ring.Slot IsNot Nothing Then list.AddRange(re.Ring.Slot.Holes)
		End If
		' The reference frame is centred on the entity's ReferencePoint and rotated by the azimuth
		' of the ring plane's normal minus π. Hole positions are measured in this frame.
		Dim coords As CoordinatePlane3 = New CoordinatePlane3(re.ReferencePoint, re.Ring.plane.normal.azimuth - Math.PI, 0, 0)
		Dim holes As New UUBase.Common.Core.HoleCollection()
		For Each h In list : holes.Add(h) : Next
		' Sorting also uses the drill direction and the slot. A Nothing result from the sorter is
		' replaced with an empty list, so callers never receive Nothing on this path.
		Return If(holes.SortHolesByPosition(coords, re.getDrillDirection(), If(clockwise, UUBase.Common.Core.HoleSortOrderEnum.HoleSortOrderReference.Clockwise, UUBase.Common.Core.HoleSortOrderEnum.HoleSortOrderReference.Counterclockwise), re.Ring.Slot), New List(Of UUBase.Common.Core.Hole)())
	End Function

#End Region

#Region "Charges"

	''' <summary>
	''' Devuelve los Charges pertenecientes a los Holes del anillo. No discrimina blastId
	''' ni sentido de perforación de los taladros (re.GetAllHoles()), por lo que formaría
	''' parte de la descripción compleja del anillo.
	''' </summary>
	<Runtime.CompilerServices.Extension()>
	Public Function GetCharges(ByVal re As RingEntity) As List(Of UUBase.Common.Core.Charge)
		' Goes through GetAllHoles, so slot-hole charges are included and every hole's Tag is
		' rewritten as a side effect.
		Return If(re Is Nothing OrElse re.Ring Is Nothing, New List(Of UUBase.Common.Core.Charge)(), re.GetAllHoles().SelectMany(Function(p) p.Charges).ToList())
	End Function

#End Region

#Region "Blasts"

	<Runtime.CompilerServices.Extension()>
	Public Function GetBlastIDsAssociatedWithRing(re As RingEntity, Optional includeSlot As Boolean = True) As Integer()
		Dim blast_ids As List(Of Integer)
		If re Is Nothing OrElse re.Ring Is Nothing Then Return New Integer() {}
		blast_ids = New List(Of Integer)()

		' Slot charges are read before main ones. Distinct keeps the order of first appearance, so
		' slot blast IDs come first in the array.
		If includeSlot AndAlso re.Ring.Slot IsNot Nothing Then
			For Each h In re.Ring.Slot.Holes
				For Each c In h.Charges
					' Only charges for which isInBlast is true contribute IDs. For charges in
					' blasts 3, 5 and 3, the result is {3, 5}.
					If c.isInBlast() Then blast_ids.Add(c.BlastId)
				Next
			Next
		End If

		For Each h In re.Ring.Holes
			For Each c In h.Charges
				If c.isInBlast() Then blast_ids.Add(c.BlastId)
			Next
		Next

		Return blast_ids.Distinct().ToArray()
	End Function


	<Runtime.CompilerServices.Extension()>
	Public Function isRingEntityExplodable(re As RingEntity) As Boolean

		Select Case True

			' Because OrElse stops at the first true term, Slot.Holes is read only when Slot
			' exists. A ring with no slot, or an empty slot, is never explodable.
			Case re Is Nothing OrElse
				 re.Ring Is Nothing OrElse
				 re.Ring.Slot Is Nothing OrElse
				 re.Ring.Slot.Holes.Count = 0
				Return False

			' A locked hole or any existing blast association also rules the ring out. Only a ring
			' that passes both Cases reaches True.
			Case re.ContainsLockedHoles = True OrElse
				 re.RingAssociatedWithBlast() = True

				Return False

		End Select

		Return True
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function IsSlotRing(ByVal re As RingEntity) As Boolean
		If re IsNot Nothing AndAlso re.Ring IsNot Nothing Then Return re.Ring.Slot IsNot Nothing

		Return False
	End Function

#End Region

#Region "General Helpers"

	<Runtime.CompilerServices.Extension()>
	Public Function HasValidCoords(re As RingEntity) As Boolean
		If re Is Nothing OrElse re.ReferencePoint Is Nothing OrElse re.Ring Is Nothing Then Return False
		' Only X and Y of the reference point are checked for NaN; Z is not checked. The plane is
		' judged only by its d term.
		If Double.IsNaN(re.ReferencePoint.X) OrElse Double.IsNaN(re.ReferencePoint.Y) Then Return False
		If Double.IsNaN(re.Ring.plane.d) Then Return False
		Return True
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function CountEditableHoles(re As RingEntity) As Integer
		Dim limit As Integer = 0

		' Only main-ring holes are counted. Slot holes never add to the total.
		For Each h In re.Ring.Holes

			If Not h.IsEditable() Then Continue For

			limit += 1

		Next

		Return limit
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function RingAssociatedWithBlast(re As RingEntity) As Boolean

		If re IsNot Nothing AndAlso
		   re.Ring IsNot Nothing Then

			' The slot is tested as a whole through its own IsInBlast, before any main hole is
			' looked at.
			If re.Ring.Slot IsNot Nothing AndAlso
			   re.Ring.Slot.IsInBlast() Then

				Return True

			End If
			' Returns on the first main hole that is in a blast. A ring with no holes in a blast
			' gives False.
			For Each h In re.Ring.Holes
				If (h.isInBlast() = False) Then Continue For
				Return True
			Next
		End If

		Return False
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function RingAssociatedWithBlast(re As RingEntity, blast_id As Integer) As Boolean

		If re IsNot Nothing AndAlso
			re.Ring IsNot Nothing Then

			If re.Ring.Slot IsNot Nothing AndAlso
				re.Ring.Slot.IsInBlast(blast_id) Then

				Return True

			End If
			For Each h In re.Ring.Holes
				' Each main hole is checked against this one blast_id, with True passed as the
				' second argument to the hole's isInBlast.
				If (h.isInBlast(blast_id, True) = False) Then Continue For
				Return True
			Next
		End If

		Return False
	End Function

	''' <summary>
	''' Devuelve si un RingEntity está seleccionado como RingSet principal del Project
	''' </summary>
	<Runtime.CompilerServices.Extension()>
	Public Function IsActiveRingOfProject(re As RingEntity) As Boolean
		Dim project As Aegis.Project = Nothing
		If re IsNot Nothing Then
			Dim rs As RingSet = re.RingSet
			If rs IsNot Nothing Then
				' The null-conditional operator makes a RingSet with no Scenario give a Nothing
				' project, and therefore False.
				project = rs.Scenario?.Project
			End If
		End If

		If project Is Nothing Then Return False
		' Both checks use reference identity. The entity's RingSet must be the very ring set
		' active in the project's active scenario, and this entity must be that set's
		' SelectedRing.
		Return re.RingSet Is project.ActiveScenario.ActiveRingSet AndAlso re.RingSet.SelectedRing Is re
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function IsActiveHoleOfProject(re As RingEntity, hole As UUBase.Common.Core.Hole) As Boolean
		If re Is Nothing OrElse hole Is Nothing Then Return False
		' The hole must be this ring's selected hole by reference, and the ring must itself be the
		' project's active ring.
		Return re.SelectedHole Is hole AndAlso re.IsActiveRingOfProject()
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function IsActiveChargeOfProject(re As RingEntity, charge As UUBase.Common.Core.Charge) As Boolean
		If re Is Nothing OrElse charge Is Nothing Then Return False
		' The same two conditions apply to the charge: it must be this ring's selected charge, and
		' the ring must be the active ring.
		Return re.SelectedCharge Is charge AndAlso re.IsActiveRingOfProject()
	End Function

	<Runtime.CompilerServices.Extension()>
	Public Function IsActivePrimingPointOfProject(re As RingEntity, pp As UUBase.Common.Core.PrimingPoint) As Boolean
		If re Is Nothing OrElse pp Is Nothing Then Return False
		' The priming point is compared with SelectedPrimer by reference, and the ring must also
		' be the project's active ring.
		Return re.SelectedPrimer Is pp AndAlso re.IsActiveRingOfProject()
	End Function

#End Region

End Module
