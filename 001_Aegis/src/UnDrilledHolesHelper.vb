' Builds a working copy of a ring set that holds only undrilled holes, writes comments edited on
' that copy back to the source, and wraps each hole as a row for a bindable list.
' CreateUndrilledRingset produces the copy and CreateBindingList turns it into rows. Edits to a
' row's Comments reach the wrapped hole. UpdateSourceUndrilledHoles then pushes hole comments back
' onto the source ring set, matching rings by Id and holes by planned polyline.
Imports System.ComponentModel

Imports UU

Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Public Class UnDrilledHolesHelper

	Public Shared Function CreateUndrilledRingset(ByRef source As RingSet) As RingSet

		If source Is Nothing Then
			Return Nothing
		End If

		Dim result As RingSet = source.Clone()

		' Maybe there isn't any surveyed rings or holes at all.
		Dim surveyedRingsToRemove As New List(Of RingEntity)

		' Rings are collected here and removed in the next loop, so the collection being
		' enumerated is not changed during this loop.
		For Each ringEntity As RingEntity In result.RingEntities
			If ringEntity.Ring.UnDrilledHoles.Count = 0 Then
				surveyedRingsToRemove.Add(ringEntity)
			End If
		Next

		For Each ringEntity As RingEntity In surveyedRingsToRemove
			result.RingEntities.Remove(ringEntity)
		Next

		For Each ringEntity As RingEntity In result.RingEntities

			' Clear the holes and replace with planned holes.
			ringEntity.Ring.Holes.Clear()
			' Only rings with at least one undrilled hole remain, so each ring keeps a non-empty
			' hole list.
			ringEntity.Ring.Holes.AddRange(ringEntity.Ring.UnDrilledHoles)

			' Go over each hole and update it, if it's surveyed.
			For Each hole As Hole In ringEntity.Ring.Holes

				' Holes with no surveyed data are kept as they are.
				If hole.Surveyed Is Nothing Then
					Continue For
				End If

				hole.Ring = ringEntity.Ring
				' Surveyed comments and dates are copied onto the planned data before the surveyed
				' part is dropped, so they are not lost.
				hole.Planned.Comments = hole.Surveyed.Comments

				hole.Planned.Details.DateCreated = hole.Surveyed.Details.DateCreated
				hole.Planned.Details.DateSurveyed = hole.Surveyed.Details.DateSurveyed

				hole.RemoveSurveyedHole()

			Next

		Next

		' If every ring was removed, SelectedRing is left unchanged.
		If ((result IsNot Nothing) AndAlso (result.RingEntities IsNot Nothing) AndAlso (result.RingEntities.Count > 0)) Then
			result.SelectedRing = result.RingEntities.First()
		End If

		Return result

	End Function

	''' <summary>
	''' Rings are matched by exact, case-sensitive Id. Holes are matched by equal planned polylines.
	''' Only comments are copied back.
	''' </summary>
	Public Shared Sub UpdateSourceUndrilledHoles(ByRef undrilledRingSet As RingSet, ByRef sourceRingSet As RingSet)

		If undrilledRingSet Is Nothing OrElse sourceRingSet Is Nothing Then
			Return
		End If

		For Each undrilledRingEntity As RingEntity In undrilledRingSet.RingEntities

			' This query is deferred, so it is evaluated again for each hole in the loop below.
			Dim sourceRingEntities = From newRingEntity In sourceRingSet.RingEntities
								   Where String.Equals(newRingEntity.Id, undrilledRingEntity.Id)

			For Each undrilledHole As Hole In undrilledRingEntity.Ring.Holes

				For Each sourceRingEntity In sourceRingEntities

					' ElementAtOrDefault(0) returns the first hole with an equal polyline, or
					' Nothing when none matches. A second hole with the same polyline receives no
					' comment.
					Dim sourceHole As Hole = sourceRingEntity.Ring.UnDrilledHoles.Where(Function(x) (x.Planned.Polyline.Equals(undrilledHole.Planned.Polyline))).ElementAtOrDefault(0)

					If (sourceHole Is Nothing) Then
						Continue For
					End If

					sourceHole.Comments = undrilledHole.Comments

				Next

			Next

		Next

	End Sub

	''' <summary>
	''' Produces one row per hole, in ring order. Rings with no Ring or no Holes add no rows.
	''' </summary>
	Public Shared Function CreateBindingList(ringset As RingSet) As UUBase.Common.BindingList.StromaBindingList(Of BindingEntry)

		If ringset Is Nothing Then
			Return Nothing
		End If

		Dim result As New UUBase.Common.BindingList.StromaBindingList(Of BindingEntry)

		For Each ringEntity In ringset.RingEntities

			If ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Holes Is Nothing Then
				Continue For
			End If

			For Each hole In ringEntity.Ring.Holes
				result.Add(New BindingEntry(hole))
			Next

		Next

		Return result

	End Function

	Partial Public Class BindingEntry
		Implements INotifyPropertyChangedNotification

#Region "Property Notifiers' Names"

		''' <summary>
		''' These constants match the property names below, for use in property notifications.
		''' </summary>
		Public Const PI_HOLE As String = "Hole"
		Public Const PI_HOLE_NAME As String = "HoleName"
		Public Const PI_RING As String = "Ring"
		Public Const PI_RING_NAME As String = "RingName"

		Public Const PI_COMMENTS As String = "Comments"
		Public Const PI_CREATION_DATE As String = "CreationDate"
		Public Const PI_SURVEY_DATE As String = "SurveyDate"

#End Region

#Region "INotifyPropertyChanged & INotifyPropertyChanging"

		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChangedNotification.PropertyChanged
		Public Event PropertyChanging As INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements INotifyPropertyChangedNotification.PropertyChanging

#End Region

#Region "Properties"

		Dim _hole As Hole

		''' <summary>The row of the hole given.</summary>
		Public Sub New(hole As Hole)
			_hole = hole
		End Sub

		ReadOnly Property Hole() As Hole
			Get
				Return _hole
			End Get
		End Property

		ReadOnly Property HoleName() As String
			Get
				If _hole IsNot Nothing Then
					Return _hole.Id
				End If
				Return String.Empty
			End Get
		End Property

		ReadOnly Property Ring() As Ring
			Get
				Return _hole.Ring
			End Get
		End Property

		ReadOnly Property RingName() As String
			Get
				If (_hole IsNot Nothing AndAlso _hole.Ring IsNot Nothing) Then
					Return _hole.Ring.Id
				End If
				Return String.Empty
			End Get
		End Property

		Dim _comments As String
		Property Comments() As String
			Get
				Return _comments
			End Get
			Set(ByVal value As String)

				' Setting an equal value, including Nothing over Nothing, returns early and does
				' not touch the hole.
				If String.Equals(value, _comments) Then
					Return
				End If

				_comments = value

				If _hole IsNot Nothing Then
					' The edit goes straight to the wrapped hole, so UpdateSourceUndrilledHoles
					' sees it later.
					_hole.Comments = _comments	'include part of message change to model data.
				End If

			End Set
		End Property

		Dim _creationDate As Nullable(Of Date)
		ReadOnly Property CreationDate() As Nullable(Of Date)
			Get
				Return _creationDate
			End Get
		End Property

		Dim _surveyDate As Nullable(Of Date)
		ReadOnly Property SurveyDate() As Nullable(Of Date)
			Get
				Return _surveyDate
			End Get
		End Property

#End Region

	End Class

End Class
