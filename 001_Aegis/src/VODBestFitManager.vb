Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.NumericalMethods
Imports UUBase.Common.Math.Geometry

''' <summary>
''' This class has the sole purpose of handling Best Fit technology and mathematics.  A single instance of this class
''' may be created as a static member but isn't required.  Its purpose is to simplify code in other classes that might
''' use this functionality, alleviating the need to have the same code in every place that is used.
''' </summary>
Public Class VODBestFitManager
    Implements INotifyPropertyChanged

    Private _gettingBestFitValues As Boolean
    Public Event BestFitCalculated(sender As Object, e As EventArgs)
    Private _bestFitParameters As BindingList(Of Double)

    Public Function CalculateBestFitVOD(diameter As Double, explosive As Explosive) As Double
        ' Critical diameter and density come from the explosive, not from the fitted list.
        Return UUBase.Common.Core.Calculations.ExplosiveCalculations.CalculateVODUnclamped(diameter, explosive.CriticalDiameter, explosive.LoadedDensity, BestFitParameters(0), BestFitParameters(1), BestFitParameters(2), BestFitParameters(3), BestFitParameters(4), BestFitParameters(5))
    End Function

    Public Sub ApplyBestFit(ByRef vodParameters As VODParameters)
        ' While this flag is set, UpdateBestFit returns at once, so writing the fitted values does
        ' not start another fit.
        _gettingBestFitValues = True
        Try
            ' Only the six fitted curve terms are written. Indices 6 and 7 hold critical diameter and
            ' loaded density, which are not fitted.
            vodParameters.SetCurveValues(My.Resources.UI_Strings.str_Custom, BestFitParameters(0), BestFitParameters(1), BestFitParameters(2), BestFitParameters(3), BestFitParameters(4), BestFitParameters(5))
        Finally
            _gettingBestFitValues = False
        End Try
    End Sub

    Public Sub UpdateBestFit(explosive As Explosive)
        If _gettingBestFitValues Then
            Exit Sub
        End If

        'Make sure the parameter list exists
        Dim currentParameters = BestFitParameters

        'If there are no charge data, just set a bunch of zeroes for the initial guesses and leave it
        'The parameters will not become better than zero until at least one point is in the set of charge diameters
        If explosive.ChargeDiameters.Count <= 0 Then
            ' Eight values are needed, because UpdateBestFitParameters rejects any other count.
            UpdateBestFitParameters(New Double() {0, 0, 0, 0, 0, 0, 0, 0}.ToList)
            Exit Sub
        End If

        'Create a list of points for the fitter
        Dim vodPoints As New List(Of Point2)
        For Each data As ExplosiveChargeDiameter In explosive.ChargeDiameters
            ' Points with a non-positive diameter or velocity are left out of the fit.
            If data.ChargeDiameter <= 0 OrElse data.DetonationVelocity <= 0 Then
                Continue For
            End If
            vodPoints.Add(New Point2(data.ChargeDiameter, data.DetonationVelocity))
        Next

        'Initialize the array of parameters
        Dim parameters = explosive.VODParameters
        If parameters Is Nothing Then
            ' ANFO_LD values serve as the starting guess when the explosive has no curve
            ' parameters.
            parameters = VODParameters.ANFO_LD
        End If

        ' The order must match VODFunc's parameters. Indices 6 and 7 are critical diameter and
        ' loaded density.
        Dim iniArray() As Double = {parameters.m_Term, parameters.n_Term, parameters.c_Term, parameters.Vi_Slope, parameters.Vi_Intercept, parameters.VelocityParameter, explosive.CriticalDiameter, explosive.LoadedDensity}
        Dim bf As New BestFit(New FittableFunctions.FittableFunction(AddressOf FittableFunctions.VODFunc), vodPoints.ToArray, iniArray)
        bf.ComputeMeanSquareError()
        ' Indices 6 and 7 are held at the explosive's own values, so only the six curve terms are
        ' varied.
        bf.FixParameters(New Integer() {6, 7})
        UpdateBestFitParameters(bf.Fit)
        bf.ComputeMeanSquareError()

    End Sub

    Private Sub UpdateBestFitParameters(val As List(Of Double))
        If val Is Nothing OrElse val.Count <> 8 Then : Throw New ArgumentException($"{NameOf(val)} must be an ArrayList of length 8")
        End If

        ' _bestFitParameters must already exist; UpdateBestFit reads BestFitParameters first. An
        ' identical result raises no BestFitCalculated event.
        If Not val.SequenceEqual(_bestFitParameters) Then
            _bestFitParameters.Clear()
            ' Clear still notifies bound controls; the eight adds are silent, and
            ' BestFitCalculated announces the new values.
            _bestFitParameters.RaiseListChangedEvents = False
            For Each v In val
                _bestFitParameters.Add(v)
            Next
            _bestFitParameters.RaiseListChangedEvents = True
            RaiseEvent BestFitCalculated(Me, New EventArgs)
        End If
    End Sub

    Public Property BestFitParameters As BindingList(Of Double)
        Get
            ' A missing or short list is replaced by eight zeros without raising PropertyChanged.
            If _bestFitParameters Is Nothing OrElse _bestFitParameters.Count < 8 Then
                _bestFitParameters = New BindingList(Of Double)(New Double() {0, 0, 0, 0, 0, 0, 0, 0}.ToList)
            End If
            Return _bestFitParameters
        End Get
        Set(value As BindingList(Of Double))
            ' This is a reference comparison; assigning the same instance raises nothing.
            If _bestFitParameters IsNot value Then
                _bestFitParameters = value
                OnPropertyChanged(NameOf(BestFitParameters))
            End If
        End Set
    End Property

    Public Const PI_BEST_FIT_PARAMETERS = "BestFitParameters"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
End Class
