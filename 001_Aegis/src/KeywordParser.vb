''' <summary>
''' The keywords a Surpac string record's description (D value) may hold: the Surpac string
''' writer (UU_IO.Surpac.SurpacStringDocument) replaces each of them with the value it stands
''' for (stope, ring, hole, point, segment, reference-line offset, start/end marker).
''' </summary>
Public NotInheritable Class KeywordParser

    Private Sub New()
    End Sub

    Public Shared ReadOnly KeywordReferenceLineHorizontalOffset As String = ChrW(727)
    Public Shared ReadOnly KeywordRingName As String = ChrW(728)
    Public Shared ReadOnly KeywordRingNumber As String = ChrW(729)
    Public Shared ReadOnly KeywordHoleNumber As String = ChrW(730)
    Public Shared ReadOnly KeywordHoleDiameter As String = ChrW(731)
    Public Shared ReadOnly KeywordPointNumber As String = ChrW(732)
    Public Shared ReadOnly KeywordStopeName As String = ChrW(733)
    Public Shared ReadOnly KeywordSegmentAzimuth As String = ChrW(734)
    Public Shared ReadOnly KeywordSegmentDip As String = ChrW(735)
    Public Shared ReadOnly KeywordSegmentLength As String = ChrW(736)
    Public Shared ReadOnly KeywordCumulativeSegmentLength As String = ChrW(737)
    Public Shared ReadOnly KeywordHoleDelays As String = ChrW(738)
    Public Shared ReadOnly KeywordStartEndPointMarker As String = ChrW(739)
    Public Shared ReadOnly KeywordUnqPointNumber As String = ChrW(740)

End Class
