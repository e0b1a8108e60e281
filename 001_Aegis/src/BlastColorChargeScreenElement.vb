' Splits the active ring's charge lines into a visible set and an unavailable set according to
' which blasts are hidden, so the two can be drawn differently. NeedRecalculating first defers to
' the base check. If that finds no change, it compares the current blast collection with a deep
' copy taken at the previous check. A difference refreshes the copy and reports that the lines
' must be rebuilt, which UpdateScreenPosition then does. The copy is the only state carried
' between checks.
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Public Class BlastColorChargeScreenElement
    Inherits ScreenElementChargeLines

    Private _blasts As BlastCollection


    ''' <summary>
    ''' Deep copy of Blasts from the last staleness check; it is Nothing until a non-null collection
    ''' has been copied, or after Blasts was cleared.
    ''' </summary>
    Private _blast_copy As IEnumerable(Of Blast)

    Public Sub New()
        MyBase.New()

    End Sub

#Region " Properties "

    Public Property Blasts As BlastCollection
        Get
            Return _blasts
        End Get
        Set(value As BlastCollection)

            If value IsNot _blasts Then
                _blasts = value
            End If

        End Set
    End Property


#End Region

#Region "Update Functions"

    Protected Overloads Overrides Sub UpdateScreenPosition()


        ' Without an active ring, plane or viewport, both sets are emptied so nothing out of date
        ' is drawn.
        If ActiveRing IsNot Nothing Then

            If _plane Is Nothing OrElse _viewport Is Nothing Then
                ChargePolylines.Clear()
                UnavailableChargePolylines.Clear()
            Else


                'get all holes from the ring
                Dim holes = GetChargeScreenPositions()
                Dim newChargeLines = New Dictionary(Of Charge, PolylineF)
                Dim tmpHidden = New List(Of Charge)
                'If the entity is not a blast, we simply draw the lines

                If Blasts Is Nothing Then
                    'dont blast, everything is visible
                    ChargePolylines = holes
                    UnavailableChargePolylines.Clear()
                    Exit Sub
                End If

                'if its a blast, we draw different things, depending on whether whole blast is hidden

                For Each b In Blasts.GetHiddenBlasts
                    For Each entry In holes
                        ' A charge whose BlastId matches a hidden blast's Index moves to the
                        ' unavailable set; e.g. with blast 3 hidden, charges with BlastId 3 and 5
                        ' leave only the BlastId 5 charge visible.
                        If entry.Key.BlastId = b.Index Then tmpHidden.Add(entry.Key) : newChargeLines.Add(entry.Key, entry.Value)
                    Next
                Next
                ' Removal waits until the scan above is finished, so holes is not changed while it
                ' is being enumerated.
                For Each h In tmpHidden
                    holes.Remove(h)
                Next


                ChargePolylines = holes 'Anything that isnt a blast is visble
                UnavailableChargePolylines = newChargeLines
            End If
        Else
            ChargePolylines.Clear()
            UnavailableChargePolylines.Clear()
        End If

    End Sub

    Protected Overrides Function NeedRecalculating(viewport As UUBase.Rendering.Viewport, plane As UUBase.Common.Math.Geometry.CoordinatePlane3) As Boolean
        If MyBase.NeedRecalculating(viewport, plane) Then
            Return True
        Else

            ' A changed blast collection still forces a rebuild, and the copy is refreshed first
            ' so the next call returns False unless the blasts change again.
            Dim copyIsStale = BlastCollectionCopyIsStale()
            If copyIsStale Then
                CopyBlast()
            End If


            Return copyIsStale
        End If
    End Function

    Private Function BlastCollectionCopyIsStale() As Boolean


        If Me.Blasts Is Nothing AndAlso _blast_copy Is Nothing Then
            Return False
        ElseIf Me.Blasts Is Nothing Then
            ' Blasts was cleared while a copy existed: this reports stale once, then CopyBlast
            ' stores Nothing and the next call takes the first branch.
            Return True
        Else
            Return Not Blasts.VisuallySequenceEquivalent(_blast_copy)
        End If
    End Function

    Private Sub CopyBlast()
        _blast_copy = If(Me.Blasts Is Nothing, Nothing, Me.Blasts.DeepCopy)
    End Sub

#End Region

End Class
