Imports Aegis.IO.Query
Imports Aegis.IO.Query.SchemaBuilder
Imports Newtonsoft.Json
Imports UUBase.Common.Architecture.DependencyInjection
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Generics

Partial Public Class RingSet
    Implements ICoreEntity, Aegis.UIInterfaces.IBinaryReportsCollection

#Region "Fields"

#Region "Private"

    Private _countByDetonatorAndDelay As Dictionary(Of Tuple(Of Detonator, Double), Integer) ' Internal variable to keep track of all the detonators
    Private _countByDetonatorLegLengthAndDelay As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer) ' Internal variable to keep track of all the detonators with a specific timeDelay and leglength


#End Region


#End Region

#Region "Properties"

#Region "Public"

    ''' <summary>
    ''' The number of detonators in all included rings, by detonator and delay
    ''' </summary>
    Public ReadOnly Property CountByDetonatorAndDelay As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Get
            ' A new dictionary is built on every read, and the field holds only the last
            ' result. A dictionary returned earlier does not change when rings change later.
            _countByDetonatorAndDelay = New Dictionary(Of Tuple(Of Detonator, Double), Integer)

            For Each cur_entity As RingEntity In Me._ringEntities
                ' Counts merge only when keys are equal, and Tuple compares them item by item.
                ' For example, ring A with (D, 25) -> 4 and ring B with (D, 25) -> 2 give (D,
                ' 25) -> 6. A different delay stays a separate entry.
                For Each cur_pair As KeyValuePair(Of Tuple(Of Detonator, Double), Integer) In cur_entity.CountByDetonatorAndDelay
                    If Not _countByDetonatorAndDelay.ContainsKey(cur_pair.Key) Then
                        _countByDetonatorAndDelay.Add(cur_pair.Key, cur_pair.Value)
                    Else
                        _countByDetonatorAndDelay(cur_pair.Key) += cur_pair.Value
                    End If
                Next
            Next

            Return _countByDetonatorAndDelay
        End Get
    End Property

    ''' <summary>
    ''' The number of detonators in all included rings, by detonator, leg length and delay
    ''' </summary>
    Public ReadOnly Property CountByDetonatorLegLengthAndDelay As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        Get
            ' This is rebuilt on every read in the same way as CountByDetonatorAndDelay. The
            ' key here is detonator, leg length, then delay.
            _countByDetonatorLegLengthAndDelay = New Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)

            For Each cur_entity As RingEntity In Me._ringEntities
                For Each cur_pair As KeyValuePair(Of Tuple(Of Detonator, Double, Double), Integer) In cur_entity.CountByDetonatorLegLengthAndDelay
                    If Not _countByDetonatorLegLengthAndDelay.ContainsKey(cur_pair.Key) Then
                        _countByDetonatorLegLengthAndDelay.Add(cur_pair.Key, cur_pair.Value)
                    Else
                        _countByDetonatorLegLengthAndDelay(cur_pair.Key) += cur_pair.Value
                    End If
                Next
            Next

            Return _countByDetonatorLegLengthAndDelay
        End Get
    End Property

    ''' <summary>
    ''' The summation of total charge lengths for all included rings
    ''' </summary>
    Public ReadOnly Property TotalChargeLength As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                ' Entities with no Ring add nothing, so an empty set or a set of ringless
                ' entities totals 0. The same rule holds for every sum below.
                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.CalculateTotalChargeLength()
                End If

            Next
            Return toReturn
        End Get
    End Property


    ''' <summary>
    ''' The total number of charges used in these rings
    ''' </summary>
    Public ReadOnly Property ChargeCount As Integer

        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.GetChargeCount
                End If

            Next

            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The total number of pivots used in these rings
    ''' </summary>
    Public ReadOnly Property PivotCount As Integer
        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.PivotPoints.Count
                End If

            Next

            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The count of surveyed holes in this rings
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SurveyedHoleCount() As Integer

        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.GetSurveyedHoleCount
                End If

            Next

            Return toReturn

        End Get

    End Property

    ''' <summary>
    ''' The count of undrilled holes in this ringset
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property UndrilledHoleCount() As Integer

        Get
            Dim toReturn As Integer = 0

            ' Only this total checks for a missing collection and returns 0. The other totals
            ' loop over it directly.
            If Me._ringEntities IsNot Nothing Then

                For Each cur_entity As RingEntity In Me._ringEntities

                    If cur_entity.Ring IsNot Nothing Then
                        toReturn += cur_entity.Ring.UnDrilledHoles.Count
                    End If

                Next

            Else

                toReturn = 0

            End If

            Return toReturn

        End Get

    End Property

    ''' <summary>
    ''' The summation of total mass of explosives for all included rings
    ''' </summary>
    Public ReadOnly Property MassOfExplosives As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.CalculateMassOfExplosives()
                End If

            Next
            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The summation of total stemming volume for all included rings
    ''' </summary>
    Public ReadOnly Property StemmingVolume As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.CalculateStemmingVolume()
                End If

            Next
            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The total number of primers used in these rings
    ''' </summary>
    Public ReadOnly Property PrimerCount As Integer
        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.GetPrimerCount
                End If

            Next

            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The total number of detonators used in these rings
    ''' </summary>
    Public ReadOnly Property DetonatorCount As Integer
        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities
                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.GetDetonatorCount
                End If

            Next
            Return toReturn
        End Get
    End Property
    Public ReadOnly Property BreakthroughCount As Integer
        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.GetBreakthroughCount
                End If
            Next

            Return toReturn
        End Get
    End Property

    Public ReadOnly Property RingCount As Integer
        Get
            ' This counts entities, including those with no Ring, while the other totals skip
            ' ringless entities.
            Return Me._ringEntities.Count

        End Get
    End Property

    Public ReadOnly Property HoleCount As Integer
        Get
            Dim toReturn As Integer = 0

            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.Holes.Count
                End If

            Next

            Return toReturn
        End Get
    End Property

    Public ReadOnly Property LengthDrilled As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    ' This sums holes only. TotalLengthDrilled also includes pivot drilling,
                    ' and TotalLengthDrilled_Slot sums the slot part.
                    toReturn += cur_entity.Ring.CalculateLengthDrilledInHoles
                End If

            Next
            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' The summation of total drill meters including pivot drill meters 
    ''' </summary>
    Public ReadOnly Property TotalLengthDrilled As Double
        Get
            Dim toReturn As Double = 0

            For Each cur_entity As RingEntity In Me._ringEntities


                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.CalculateTotalLengthDrilled
                End If

            Next

            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' This provides a way to measure the drilled lengths in holes for additionalRings
    ''' </summary>
    Public ReadOnly Property TotalLengthDrilled_NoSlot As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    ' This is the same sum as LengthDrilled.
                    toReturn += cur_entity.Ring.CalculateLengthDrilledInHoles
                End If

            Next
            Return toReturn
        End Get
    End Property

    ''' <summary>
    ''' This is a quick way to measure the production metres drilled in slot
    ''' </summary>
    Public ReadOnly Property TotalLengthDrilled_Slot As Double
        Get
            Dim toReturn As Double = 0
            For Each cur_entity As RingEntity In Me._ringEntities

                If cur_entity.Ring IsNot Nothing Then
                    toReturn += cur_entity.Ring.CalculateLengthDrilledInSlot
                End If

            Next
            Return toReturn
        End Get
    End Property

#End Region

#End Region

#Region "Methods"

    Public Function Entity(ring As Ring) As RingEntity
        For Each cur_ent As RingEntity In Me.RingEntities
            ' The match is by reference, not by value, and the first entity holding this ring
            ' is returned. Nothing is returned when no entity holds it.
            If cur_ent.Ring Is ring Then
                Return cur_ent
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Provides a simple fast way to obtain an array of rings from the ring set
    ''' </summary>
    ''' <returns></returns>
    Public Function ringArray() As Ring()

        Dim toReturn As Ring()

        ' The array length always equals the entity count. With no entities, ReDim to -1 gives
        ' an empty array.
        ReDim toReturn(Me.RingEntities.Count - 1)

        For i As Integer = 0 To Me.RingEntities.Count - 1
            ' The slot is Nothing when the entity has no Ring, so callers must allow null
            ' elements.
            toReturn(i) = Me.RingEntities(i).Ring
        Next

        Return toReturn

    End Function

    ''' <summary>
    ''' This function requires that the list of Ring Entities in the ring set be sorted from first to last just like they will be drilled. 
    ''' </summary>
    ''' <param name="selected_ring"></param>
    ''' <param name="number"></param>
    ''' <returns></returns>
    Public Function GetRingsBefore(selected_ring As RingEntity, number As Integer) As List(Of RingEntity)

        Dim toReturn As List(Of RingEntity)

        ' A null ring or a count below 1 gives an empty list rather than an exception.
        If number < 1 OrElse selected_ring Is Nothing Then

            Return New List(Of Aegis.RingEntity)

        End If

        ' Get index of selected ring
        Dim this_ring_index = Me.RingEntities.IndexOf(selected_ring)

        ' A ring that is not in this set gives an empty list.
        If this_ring_index < 0 Then Return New List(Of RingEntity)

        ' Index minus one is read into next_ring and index plus one into previous_ring. Each
        ' is Nothing at the list ends, so that side's test is skipped.
        Dim next_ring As RingEntity = If(this_ring_index - 1 >= 0, Me.RingEntities(this_ring_index - 1), Nothing)
        Dim previous_ring As RingEntity = If(this_ring_index + 1 < Me.RingEntities.Count, Me.RingEntities(this_ring_index + 1), Nothing)

        ' Check if rings around the selected ring have been drilled 
        If Not next_ring Is Nothing AndAlso Math.Abs(UUBase.Common.Math.Geometry.Vector3.angleBetween((selected_ring.ReferencePoint - next_ring.ReferencePoint).norm(), selected_ring.getPlane().normal) - Math.PI) < 0.25 * Math.PI Then

            ' Walks down from the ring just below the selected one, nearest first. With index
            ' 5 and number 3 this gives entities 4, 3, 2. It stops early at index 0, so fewer
            ' than number may come back.
            toReturn = New List(Of RingEntity)
            ' Populates the number of entities before the selected ring entity
            For i As Integer = this_ring_index - 1 To this_ring_index - number Step -1
                If i < 0 Then Exit For
                toReturn.Add(Me.RingEntities(i))
            Next

        ElseIf Not previous_ring Is Nothing AndAlso Math.Abs(UUBase.Common.Math.Geometry.Vector3.angleBetween((selected_ring.ReferencePoint - previous_ring.ReferencePoint).norm(), selected_ring.getPlane().normal) - Math.PI) < 0.25 * Math.PI Then

            ' Walks up from the ring just above the selected one, nearest first. With index 5
            ' and number 3 this gives entities 6, 7, 8. It stops at the end of the list.
            Dim lst As New List(Of RingEntity)
            ' Populates the number of entities before the selected ring entity
            For i As Integer = this_ring_index + 1 To this_ring_index + number

                If i >= Me.RingEntities.Count Then Exit For
                lst.Add(Me.RingEntities(i))

            Next

            toReturn = lst

        Else

            ' Neither neighbour lies on the normal side, so no rings are returned.
            Return New List(Of RingEntity)

        End If

        Return toReturn

    End Function

#End Region

End Class
