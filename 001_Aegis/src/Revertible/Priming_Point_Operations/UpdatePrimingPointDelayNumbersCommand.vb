' Updates priming point delays given as detonator delay numbers rather than milliseconds. The
' numbers go to the base delay command and are also kept in _newDelayNumbers. BeforeExecute maps
' each number through its detonator to a delay in ms and replaces NewDelays, so the base backup,
' execute and undo work on times. GetInternalExecutionErrors adds checks on the numbers to the
' base checks.
Imports Aegis.IP
Imports calmeZo.GlobalResources
Imports UUBase
Imports UUBase.Common.Core

Namespace Revertible.Priming_Point_Operations
Public Class UpdatePrimingPointDelayNumbersCommand
    Inherits UpdatePrimingPointDelaysCommand

#Region "Privates"
    Private ReadOnly _newDelayNumbers As Dictionary(Of PrimingPoint, Double)
#End Region

#Region "Constructor"

    Public Sub New(ByVal newDelayNumbers As Dictionary(Of PrimingPoint, Double))
        MyBase.New(newDelayNumbers)
        ' NewDelays is overwritten with times in BeforeExecute, so this copy keeps the original
        ' delay numbers for validation.
        _newDelayNumbers = New Dictionary(Of PrimingPoint, Double)(newDelayNumbers)
    End Sub
#End Region

    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return Localizable.Commands.str_Update_Priming_Point_Delay_Numbers
        End Get
    End Property

    Protected Overrides Sub BeforeExecute()
        'Convert the delay numbers into times in ms. before executing (because basic fn not capable of dealing with delay number)
        Dim nd As New Dictionary(Of PrimingPoint, Double)
        Dim d As Double
        For Each p In _newDelayNumbers
            Dim t As Double
            If p.Key.Detonator IsNot Nothing Then
                d = p.Key.Detonator.GetDelayFromDelayNumber(p.Value)
                ' A result above Integer.MaxValue becomes NaN instead of a time, and so does a
                ' point without a detonator. Example: if the detonator maps number 3 to 75,
                ' NewDelays gets 75 ms, which the base InternalExecute stores as 0.075 s.
                t = If(d <= Integer.MaxValue, d, Double.NaN)
            Else
                t = Double.NaN
            End If
            nd(p.Key) = t
        Next
        NewDelays = nd
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Dim errors As List(Of ErrorCodes) = MyBase.GetInternalExecutionErrors()

        If _newDelayNumbers.Values.Any(Function(v) v < 0.0) Then errors.Add(ErrorCodes.NegativeDelay)
        If _newDelayNumbers.Values.Any(Function(v) v > Integer.MaxValue) Then errors.Add(ErrorCodes.DelayOutOfRange)

        Dim pps = _newDelayNumbers.Keys.Where(Function(pp) pp.Detonator IsNot Nothing).ToList
        Dim pps_pyro = pps.Where(Function(pp) pp.Detonator.IsPyrotechnic).ToList

        If _newDelayNumbers.Keys.Except(pps).Any() Then errors.Add(ErrorCodes.NullDetonator)

        '1. all of these pp's have pyrotechnic detonators
        If pps.Except(pps_pyro).Any() Then errors.Add(ErrorCodes.NotPyrotechnic)

        '2. all of these delay numbers exist in their respective detonators. Check only existing pp's then.
        If pps_pyro.Any(Function(pp) _newDelayNumbers(pp) >= 0 AndAlso _newDelayNumbers(pp) <= Integer.MaxValue AndAlso Not pp.Detonator.DelayNumberExists(Convert.ToInt32(_newDelayNumbers(pp)))) Then errors.Add(ErrorCodes.DelayNumberNotFound)

        Return errors
    End Function




End Class
End Namespace
