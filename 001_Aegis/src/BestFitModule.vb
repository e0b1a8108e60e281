' Finds the field threshold whose below-threshold region best matches the mesh interior, ignoring
' cells inside any void mesh. Compute voxelises the mesh and voids onto the field's lattice,
' builds the mask, then calls TestIsoValue at many thresholds between the field's maximum boundary
' value and maximum value. Each test scores overlap and keeps the best threshold, score and region
' in shared fields. BestIsoValue and PotentialErrors are meaningful after Compute.
Imports UUBase.Common.Math.Geometry

Public Class BestFitModule
    Private _mesh As Mesh
    Private _field As ScalarFieldEntity
    Private _voids As IEnumerable(Of Mesh)

    ''' <summary>
    ''' Pairs of (threshold, score), re-sorted by threshold after every test.
    ''' </summary>
    Private _samples As List(Of Tuple(Of Double, Double))
    Private _cancellationToken As Threading.CancellationToken

    Private _bestIsoValue As Double
    Private _bestScore As Double
    Private _cleanPenalty As BooleanGrid
    Private _pureMask As BooleanGrid
    Private _voidTestGrid As BooleanGrid
    ''' <summary>
    ''' Taken from the combined void grid at the end of Compute; stays False with no voids.
    ''' </summary>
    Private _potentialErrors As Boolean = False

    Public Event Progress(sender As Object, e As ProgressEventArgs)

    Public Sub New(mesh As Mesh, field As ScalarFieldEntity, voids As IEnumerable(Of Mesh))
        _mesh = mesh
        _field = field
        _voids = voids
        _samples = New List(Of Tuple(Of Double, Double))
        _bestScore = Double.NegativeInfinity
    End Sub

    Public ReadOnly Property Samples As List(Of Tuple(Of Double, Double))
        Get
            Return _samples
        End Get
    End Property

    Public ReadOnly Property Field As ScalarFieldEntity
        Get
            Return _field
        End Get
    End Property

    Public ReadOnly Property BestIsoValue As Double
        Get
            Return _bestIsoValue
        End Get
    End Property

    Public ReadOnly Property PotentialErrors As Boolean
        Get
            Return _potentialErrors
        End Get
    End Property

    Public Function Compute(cancellationToken As Threading.CancellationToken) As Double
        Dim uLimit, lLimit As Single

        Dim cumscore As Integer
        Dim totalscore As Double
        Dim iso As Single

        _cancellationToken = cancellationToken
        _pureMask = BooleanGrid.CreateGrid(_field.Origin, _field.U, _field.V, _field.W, _field.URes, _field.VRes, _field.WRes, _mesh)

        Dim combinedVoid As BooleanGrid = Nothing
        For n = 0 To _voids.Count - 1
            Dim msh = _voids(n)
            cancellationToken.ThrowIfCancellationRequested()
            Dim vbgrid As BooleanGrid = Nothing

            vbgrid = BooleanGrid.CreateGrid(_field.Origin, _field.U, _field.V, _field.W, _field.URes, _field.VRes, _field.WRes, msh)
            If combinedVoid Is Nothing Then
                combinedVoid = vbgrid
            Else
                combinedVoid = combinedVoid.Union(vbgrid)
            End If

            ' With one void the ratio is 1 at once; with several it runs from 0 to 1.
            RaiseEvent Progress(Me, New ProgressEventArgs(If(_voids.Count > 1, n / (_voids.Count - 1), 1), My.Resources.UI_Strings.str_Evaluating_Void_Space))
        Next

        ' With no voids every cell is testable, so the test grid is all True.
        If combinedVoid Is Nothing Then
            _voidTestGrid = New BooleanGrid(_field.Origin, _field.U, _field.V, _field.W, _field.URes, _field.VRes, _field.WRes, True)
        Else
            _voidTestGrid = combinedVoid.Compliment()
        End If

        ' Void cells leave the mask, so neither side of the comparison counts them.
        _pureMask = _pureMask.Intersection(_voidTestGrid)

        uLimit = _field.MaxValue
        lLimit = _field.MaxBoundaryValue

        Dim r As Integer

        TestIsoValue(lLimit)
        ' The lowest threshold is tested first; if its region shares no cell with the mask,
        ' Compute returns NaN.
        If _cleanPenalty.Intersection(_pureMask).IsEmpty() Then
            _bestIsoValue = Double.NaN
            Return _bestIsoValue
        End If

        TestIsoValue(uLimit)

        r = 7
        ' 2 endpoint tests plus 1+2+…+128 = 255 midpoint tests make 257, so cumscore reaches
        ' totalscore on the last test.
        totalscore = (2 ^ (r + 1)) + 1

        cumscore = 2
        For l = 0 To r
            If cancellationToken.IsCancellationRequested Then Exit For

            Dim loSpace As Double = 1 / (2 ^ l)

            For m = 1 To 2 ^ l
                If cancellationToken.IsCancellationRequested Then Exit For

                ' Level l takes the centres of 2^l equal cells of [0,1], e.g. l=1 gives 0.25 and
                ' 0.75.
                Dim exponent As Double = loSpace * (m - 0.5)
                Dim base As Integer = 1000

                ' (1000^e − 1)/999 crowds samples toward lLimit: e=0.5 gives about 0.031 of the
                ' range, e=0.75 about 0.177.
                iso = lLimit + (((base ^ exponent) - 1) / (base - 1) * (uLimit - lLimit))

                cumscore += 1
                If TestIsoValue(iso) Then
                    RaiseEvent Progress(Me, New ProgressEventArgs(cumscore / totalscore, My.Resources.UI_Strings.str_Computing_Best_Fit))
                End If
            Next

            RaiseEvent Progress(Me, New ProgressEventArgs(cumscore / totalscore, My.Resources.UI_Strings.str_Computing_Best_Fit))
        Next

        ' The loops exit only on cancellation, so this raises it instead of returning a partial
        ' best.
        cancellationToken.ThrowIfCancellationRequested()

        If combinedVoid IsNot Nothing Then
            _potentialErrors = combinedVoid.PotentialErrors
        End If

        Return _bestIsoValue
    End Function

    Private Function TestIsoValue(iso As Double) As Boolean
        Dim result As Boolean = False
        Dim subField = _field.ExtractBooleanGridBelowThreshold(CSng(iso), _cancellationToken)

        subField = subField.Intersection(_voidTestGrid)
        Dim disscore = subField.SymmetricDifference(_pureMask)
        Dim totscore = subField.Union(_pureMask)

        ' Overlap as a percentage: 20 differing cells over a union of 200 scores 90, and identical
        ' regions score 100.
        Dim explorescore = 100.0 * (1 - (disscore.SolidCount / totscore.SolidCount))
        _samples.Add(New Tuple(Of Double, Double)(iso, explorescore))
        _samples.Sort(Function(s1, s2) s1.Item1.CompareTo(s2.Item1))

        ' Strictly greater, so ties keep the earlier-tested threshold; True only on a new best.
        If explorescore > _bestScore Then
            _bestIsoValue = iso
            _bestScore = explorescore
            _cleanPenalty = subField
            result = True
        End If

        Return result
    End Function

    Partial Public Class ProgressEventArgs
        Inherits EventArgs

        Private _ratio As Double
        Private _message As String

        Public Sub New(ratio As Double, message As String)
            _ratio = ratio
            _message = message
        End Sub

        Public ReadOnly Property Message As String
            Get
                Return _message
            End Get
        End Property

        Public ReadOnly Property Ratio As Double
            Get
                Return _ratio
            End Get
        End Property

    End Class

End Class
