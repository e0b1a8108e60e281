' Keeps the ring set's hole centers on screen and decides which holes are unavailable because the
' blast collection hides every charge in them. Staleness is detected as in the charge element:
' after the base check, the blast collection is compared with a deep copy from the previous check.
' Refreshing that copy also clears the cached unavailable-hole list, so GetUnavailableHoles
' rebuilds it on its next call.
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry


Public Class BlastColorHolesScreenElement
    Inherits HolesScreenElement


    Private _blasts As BlastCollection 'Store Blasts


    'FOR NOT CALLING UPDATE NEEDED
    Private _blast_copy As IEnumerable(Of Blast) 'blast copy to compare 


    Public Sub New()
        MyBase.New()

    End Sub

#Region " Properties "


    Public Property Blasts As BlastCollection 'Access to Blasts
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

    Protected Overrides Sub UpdateScreenPosition()

        ' A missing ring set, plane or viewport empties the centers instead of computing them.
        If Ringset Is Nothing OrElse _plane Is Nothing OrElse _viewport Is Nothing Then
            HoleCenters.Clear()
            Exit Sub
        End If

        HoleCenters = GetUpdatedHoleCenters()
    End Sub

    Protected Overrides Function NeedRecalculating(viewport As UUBase.Rendering.Viewport, plane As UUBase.Common.Math.Geometry.CoordinatePlane3) As Boolean

        If MyBase.NeedRecalculating(viewport, plane) Then
            Return True
        Else

            Dim copyIsStale = BlastCollectionCopyIsStale()
            If copyIsStale Then
                CopyBlast()
            End If


            Return copyIsStale
        End If
    End Function

    Public Overrides Function GetUnavailableHoles() As List(Of Hole)

        ' The list is built only when the cache is Nothing; CopyBlast resets it when the blasts
        ' change, which triggers a rebuild here.
        If _cachedUnavailableHoles Is Nothing Then

            Dim allholes As IEnumerable(Of Hole)

            If Me.Ringset IsNot Nothing Then

                allholes = Me.Ringset.RingEntities _
                                   .SelectMany(Function(re) re.GetAllHoles())
            Else
                allholes = New List(Of Hole)() 'empty enumeration
            End If

            Dim unavailableholes = New List(Of Hole)()
            For Each h In allholes
                ' A hole is unavailable only when none of its charges is unhidden; without blasts none is.
                If Me.Blasts IsNot Nothing AndAlso False = Me.Blasts.HoleContainsUnhiddenCharges(h) Then
                    unavailableholes.Add(h)
                End If
            Next

            ' With Blasts Nothing the cached list is empty rather than Nothing, so it is kept
            ' until the cache is reset.
            _cachedUnavailableHoles = unavailableholes
        End If

        Return _cachedUnavailableHoles
    End Function

    Private Function BlastCollectionCopyIsStale() As Boolean

        If Me.Blasts Is Nothing AndAlso _blast_copy Is Nothing Then
            Return False
        ElseIf Me.Blasts Is Nothing Then
            Return True
        Else
            Return Not Me.Blasts.VisuallySequenceEquivalent(_blast_copy)
        End If
    End Function

    Private Sub CopyBlast()
        ' Clearing the cache here ties the unavailable holes to the same change that forces a
        ' redraw.
        _cachedUnavailableHoles = Nothing
        _blast_copy = If(Me.Blasts Is Nothing, Nothing, Me.Blasts.DeepCopy)
    End Sub

#End Region

End Class
