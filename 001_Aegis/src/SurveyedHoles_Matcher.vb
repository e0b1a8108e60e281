Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Pairs surveyed ring sets, rings and holes with planned ones by case-insensitive ID. The first
''' match wins.
''' </summary>
Public Class SurveyedHoles_Matcher
  Public Sub New()

  End Sub

  ''' <summary> Attempts to find the best matching RingSet object from "Planned" to our surveyed data </summary>
  ''' <param name="plannedRingSets">List of RingSet object from Planned data</param>
  ''' <param name="ringSet">Surveyed RingSet</param>
  Public Function FindMatchingRingSetIDs(ByVal plannedRingSets As List(Of RingSet), ByVal ringSet As RingSet) As RingSet

    If ringSet Is Nothing Then

      Return Nothing

    ElseIf plannedRingSets Is Nothing OrElse plannedRingSets.Count = 0 Then

      Return Nothing

    ElseIf plannedRingSets.Count = 1 Then

      ' When there is exactly one planned ring set, it is returned without comparing IDs.
      Return plannedRingSets.First()

    ElseIf plannedRingSets.Count > 0 Then

      Dim PlannedRingSet As RingSet = Nothing

      For Each candidateSet As RingSet In plannedRingSets

        ' Later planned sets with the same ID are never reached. Nothing is returned when no ID
        ' matches.
        If String.Compare(candidateSet.ID, ringSet.ID, True) = 0 Then

          PlannedRingSet = candidateSet

          Exit For

        End If

      Next

      Return PlannedRingSet

    End If

  End Function

  ''' <summary> Attempts to find the best matching RingEntity object from "Planned" to our surveyed data </summary>
  ''' <param name="plannedRingSet">Planned RingSet</param>
  ''' <param name="surveyed">Surveyed RingEntity</param>
  Public Function FindMatchingRingEntityIDs(ByVal plannedRingSet As RingSet, ByVal surveyed As RingEntity) As RingEntity

    If plannedRingSet Is Nothing Then

      Return Nothing

    ElseIf surveyed Is Nothing Then

      Return Nothing

    Else

      Dim PlannedRingEntity As RingEntity = Nothing

      For Each entity As RingEntity In plannedRingSet.RingEntities

        ' Nothing is returned when no planned entity has the surveyed ID.
        If String.Compare(entity.Id, surveyed.Id, True) = 0 Then

          PlannedRingEntity = entity

          Exit For

        End If

      Next

      Return PlannedRingEntity

    End If

  End Function

  ''' <summary> Attempts to find the best matching Hole object from "Planned" to our surveyed data </summary>
  ''' <param name="plannedRing">Planned Ring</param>
  ''' <param name="surveyed">Surveyed Hole</param>
  Public Function FindMatchingHoleIDs(ByVal plannedRing As Ring, ByVal surveyed As Hole) As Hole

    If plannedRing IsNot Nothing AndAlso surveyed IsNot Nothing Then

      Dim PlannedHole As Hole = Nothing

      For Each candidateHole As Hole In plannedRing.Holes

        ' Nothing is returned when the planned ring has no hole with the surveyed ID.
        If String.Compare(candidateHole.Id, surveyed.Id, True) = 0 Then

          PlannedHole = candidateHole : Exit For

        End If

      Next

      Return PlannedHole

    Else

      Return Nothing

    End If

  End Function

  ''' <summary> Calculates how close two rings Land </summary>
  ''' <param name="plannedRing">Ring from Planned data set </param>
  ''' <param name="surveyedRing">Ring from Surveyed data set </param>
  ''' <returns>How close the Landing is</returns>
  Private Function CompareRingLanding(ByVal plannedRing As Ring, ByVal surveyedRing As Ring) As Double

    If plannedRing Is Nothing Then

      Return Double.NaN

    Else

      ' The score is all-or-nothing: 100 when the IDs are equal and 0 otherwise.
      If plannedRing.Id = surveyedRing.Id Then

        Return 100

      Else

        Return 0

      End If

    End If

  End Function

  ''' <summary> Compares the Landing between two holes </summary>
  ''' <param name="plannedHole">Hole from Planned data set </param>
  ''' <param name="surveyedHole">Hole from Surveyed data set </param>
  ''' <returns>Returns how close the Landing is</returns>
  Private Function CompareHoleLanding(ByVal plannedHole As Hole, ByVal surveyedHole As Hole) As Double

    If plannedHole Is Nothing OrElse surveyedHole Is Nothing Then

      ' NaN lets callers tell a missing pair apart from a zero distance.
      Return Double.NaN

    Else

      ' Straight-line distance between the two collars, in the units of the collar coordinates.
      Return Point3.distanceBetween(plannedHole.collar, surveyedHole.collar)

    End If

  End Function

  ''' <summary> Compares the depth between two holes </summary>
  ''' <param name="plannedHole">Hole from Planned data set </param>
  ''' <param name="surveyedHole">Hole from Surveyed data set </param>
  ''' <returns>Returns how matched the depth is</returns>
  Private Function CompareHoleLength(ByVal plannedHole As Hole, ByVal surveyedHole As Hole) As Double
    If surveyedHole Is Nothing OrElse plannedHole Is Nothing Then

      Return Double.NaN

    Else
      ' The absolute difference makes over- and under-drilling both positive. Example: planned
      ' 12.0 and surveyed 11.4 give 0.6.
      Return Math.Abs(plannedHole.length - surveyedHole.length)

    End If

  End Function
End Class
