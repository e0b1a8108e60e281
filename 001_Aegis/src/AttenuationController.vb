Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports Aegis.Attenuation

''' <summary>
''' The attenuation calculator of the break workbook: measured points (peak particle velocity or
''' stress against scaled distance) and the attenuation line fitted through them,
''' PPV = K · SD^-B, or entered by hand (custom entry, or a rock-strength preset's slope). The
''' intercept is also given as a stress, K · rock impedance; an overlay line (K, B) may be drawn
''' beside it. Any change rebuilds the model the chart draws and raises PropertyChanged.
''' </summary>
Public Class AttenuationController
    Inherits AbstractCalculatorController

    ''' <summary>The file the data were last read from or written to.</summary>
    Public Class DataFileName
        ''' <summary>
        ''' Holds the full path as given; nothing checks that the file exists.
        ''' </summary>
        Public Sub New(path As String)
            Me.Path = path
        End Sub
        Public ReadOnly Property Path As String
        Public ReadOnly Property Name As String
            Get
                ' Path.GetFileName strips the folder, so "data/blast.csv" gives "blast.csv".
                Return IO.Path.GetFileName(Path)
            End Get
        End Property
        ''' <summary>
        ''' Returns only the file name, so anything that shows this object as text shows no folder.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Assigning RowBindingList goes through its setter, which hooks ListChanged and runs
    ''' UpdateCalculations. With no rock and no points, the impedance is NaN and FitLine returns NaN
    ''' for K and B.
    ''' </summary>
    Public Sub New()
        _numDecimalDigits = 2
        RowBindingList = New BindingList(Of AttenuationDataPoint)
    End Sub

    ''' <summary>
    ''' Every field is set directly, so no setter runs and there is no refit or PropertyChanged per
    ''' argument. The single refit comes from the RowBindingList assignment, which must stay last
    ''' because UpdateCalculations reads every field set above it. In fitted (non-custom) entry, the
    ''' kValue and bValue passed in are replaced by the fit at once.
    ''' </summary>
    Public Sub New(datapoints As List(Of AttenuationDataPoint), rock As Rock, explosive As Explosive, isPPVDataEntry As Boolean,
                   isOverlayKValuePressure As Boolean, isKValuePressure As Boolean, isCustomDataEntry As Boolean, isSimpleDataEntry As Boolean,
                   selectedRockTypeIndex As Integer, rockStrengthRangeSelectedValue As Double, kValue As Double, kValuePressure As Double,
                   bValue As Double, kValueOverlay As Double, kValueOverlayPressure As Double, bValueOverlay As Double, comments As String, name As String)
        _numDecimalDigits = 2
        _rock = rock
        _selectedExplosive = explosive
        ' ExplosiveProperties creates the shared readonly controller on first use and loads this
        ' explosive into it.
        ExplosiveProperties.Update(explosive)
        _isPPVDataEntry = isPPVDataEntry
        _isOverlayKValuePressure = isOverlayKValuePressure
        _isKValuePressure = isKValuePressure
        _isCustomDataEntry = isCustomDataEntry
        _isSimpleDataEntry = isSimpleDataEntry
        _selectedRockTypeIndex = selectedRockTypeIndex
        _rockStrengthRangeSelectedValue = rockStrengthRangeSelectedValue
        _kValue = kValue
        _kValuePressure = kValuePressure
        _bValue = bValue
        _kValueOverlay = kValueOverlay
        _kValueOverlayPressure = kValueOverlayPressure
        _bValueOverlay = bValueOverlay
        _comments = comments
        _name = name
        ' A Nothing point list becomes an empty one, so RowBindingList is never Nothing after
        ' construction.
        RowBindingList = New BindingList(Of AttenuationDataPoint)(If(datapoints, New List(Of AttenuationDataPoint)))
    End Sub

    ''' <summary>
    ''' Only points, rock and explosive are checked, not constants, comments or name. A calculator
    ''' holding only typed-in K and B still reports empty.
    ''' </summary>
    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            Return (_rowBindingList Is Nothing OrElse _rowBindingList.Count = 0) AndAlso _rock Is Nothing AndAlso _selectedExplosive Is Nothing
        End Get
    End Property

#Region "Inputs"

    Private _rock As Rock
    Public Property Rock As Rock
        Get
            Return _rock
        End Get
        Set(value As Rock)
            ' An equal rock returns early, with no refit or notification. A different rock changes
            ' RockImpedance, so the refit recomputes each point's impedance and the K/stress
            ' pairs.
            If Object.Equals(_rock, value) Then Return
            _rock = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(Rock))
        End Set
    End Property

    Private _selectedExplosive As Explosive
    Public Property SelectedExplosive As Explosive
        Get
            Return _selectedExplosive
        End Get
        Set(value As Explosive)
            ' There is no refit here because UpdateCalculations never reads the explosive; only
            ' the ExplosiveProperties view is refreshed.
            If Object.Equals(_selectedExplosive, value) Then Return
            _selectedExplosive = value
            ExplosiveProperties.Update(value)
            OnPropertyChanged(NameOf(SelectedExplosive))
        End Set
    End Property

    Private _explosiveProperties As ExplosiveReadonlyController
    ''' <summary>Created once, so bindings to it stay attached across explosive changes.</summary>
    Public ReadOnly Property ExplosiveProperties As ExplosiveReadonlyController
        Get
            If _explosiveProperties Is Nothing Then _explosiveProperties = New ExplosiveReadonlyController
            Return _explosiveProperties
        End Get
    End Property

    Private _rowBindingList As BindingList(Of AttenuationDataPoint)
    ''' <summary>The measured points; an edit of any of them refits the line.</summary>
    Public Property RowBindingList As BindingList(Of AttenuationDataPoint)
        Get
            Return _rowBindingList
        End Get
        Set(value As BindingList(Of AttenuationDataPoint))
            ' Detaching from the old list first keeps its later edits from refitting this
            ' calculator.
            If _rowBindingList IsNot Nothing Then RemoveHandler _rowBindingList.ListChanged, AddressOf OnRowsChanged
            _rowBindingList = value
            If _rowBindingList IsNot Nothing Then AddHandler _rowBindingList.ListChanged, AddressOf OnRowsChanged
            ' Replacing the list always refits, even when the same instance is assigned again; its
            ' handler is removed and then added back.
            UpdateCalculations()
            OnPropertyChanged(NameOf(RowBindingList))
        End Set
    End Property

    ''' <summary>
    ''' Runs a full refit for every ListChanged, including adds, removals and resets.
    ''' </summary>
    Private Sub OnRowsChanged(sender As Object, e As ListChangedEventArgs)
        UpdateCalculations()
    End Sub

    Private _isPPVDataEntry As Boolean = True
    Public Property IsPPVDataEntry As Boolean
        Get
            Return _isPPVDataEntry
        End Get
        Set(value As Boolean)
            ' The flag is pushed to every point before the fit, so switching between PPV and
            ' stress entry must refit.
            If _isPPVDataEntry = value Then Return
            _isPPVDataEntry = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(IsPPVDataEntry))
        End Set
    End Property

    Private _isCustomDataEntry As Boolean
    Public Property IsCustomDataEntry As Boolean
        Get
            Return _isCustomDataEntry
        End Get
        Set(value As Boolean)
            ' Custom entry stops the fit from overwriting K and B. Turning it off replaces both
            ' with the fitted values in this same call.
            If _isCustomDataEntry = value Then Return
            _isCustomDataEntry = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(IsCustomDataEntry))
        End Set
    End Property

    Private _isSimpleDataEntry As Boolean
    Public Property IsSimpleDataEntry As Boolean
        Get
            Return _isSimpleDataEntry
        End Get
        Set(value As Boolean)
            ' In fitted entry this picks the x value of each point: CustomSD when simple,
            ' CalculatedSD otherwise.
            If _isSimpleDataEntry = value Then Return
            _isSimpleDataEntry = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(IsSimpleDataEntry))
        End Set
    End Property

    ''' <summary>
    ''' Starts on the Custom preset, so B stays as typed until another preset is chosen.
    ''' </summary>
    Private _selectedRockTypeIndex As Integer = RockStrengthPresets.RockStrengthType.Custom
    ''' <summary>The rock-strength preset whose slope the custom entry takes (Custom: the slope typed in).</summary>
    Public Property SelectedRockTypeIndex As Integer
        Get
            Return _selectedRockTypeIndex
        End Get
        Set(value As Integer)
            If _selectedRockTypeIndex = value Then Return
            _selectedRockTypeIndex = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(SelectedRockTypeIndex))
        End Set
    End Property

    Private _rockStrengthRangeSelectedValue As Double
    Public Property RockStrengthRangeSelectedValue As Double
        Get
            Return _rockStrengthRangeSelectedValue
        End Get
        Set(value As Double)
            ' A change that EffectivelyEquals judges within 0.00001 is ignored. The value is only
            ' read in custom entry with a preset other than Custom.
            If _rockStrengthRangeSelectedValue.EffectivelyEquals(value, 0.00001) Then Return
            _rockStrengthRangeSelectedValue = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(RockStrengthRangeSelectedValue))
        End Set
    End Property

    Private _isKValuePressure As Boolean
    ''' <summary>True when the intercept was given as a stress (KValuePressure), False as a PPV (KValue).</summary>
    Public Property isKValuePressure As Boolean
        Get
            Return _isKValuePressure
        End Get
        Set(value As Boolean)
            ' Only the flag changes and no refit runs, so the choice takes effect at the next
            ' UpdateCalculations.
            If _isKValuePressure = value Then Return
            _isKValuePressure = value
            OnPropertyChanged(NameOf(isKValuePressure))
        End Set
    End Property

    Private _isOverlayKValuePressure As Boolean
    Public Property isOverlayKValuePressure As Boolean
        Get
            Return _isOverlayKValuePressure
        End Get
        Set(value As Boolean)
            ' As with isKValuePressure, this waits for the next refit to decide which overlay form
            ' is derived from the other.
            If _isOverlayKValuePressure = value Then Return
            _isOverlayKValuePressure = value
            OnPropertyChanged(NameOf(isOverlayKValuePressure))
        End Set
    End Property

#End Region

#Region "Attenuation constants"

    Private _kValue As Double = Double.NaN
    ''' <summary>The intercept K (mm/s at a scaled distance of 1).</summary>
    Public Property KValue As Double
        Get
            Return _kValue
        End Get
        Set(value As Double)
            ' Setting K also derives its stress form. With an impedance of 10,000,000, K = 500
            ' gives 500 / 1000 × 10,000,000 = 5,000,000. In fitted entry, the refit below at once
            ' replaces K with the fitted value.
            If _kValue.EffectivelyEquals(value, 0.00001) Then Return
            _kValue = value
            _kValuePressure = value / 1000.0 * RockImpedance
            _isKValuePressure = False
            UpdateCalculations()
            OnPropertyChanged(NameOf(KValue))
            OnPropertyChanged(NameOf(KValuePressure))
        End Set
    End Property

    Private _kValuePressure As Double = Double.NaN
    ''' <summary>The intercept as a stress (Pa): K times the rock's impedance.</summary>
    Public Property KValuePressure As Double
        Get
            Return _kValuePressure
        End Get
        Set(value As Double)
            If _kValuePressure.EffectivelyEquals(value, 0.00001) Then Return
            _kValuePressure = value
            ' This is the inverse of the KValue conversion: 5,000,000 / 10,000,000 × 1000 = 500.
            ' Without a rock the impedance is NaN, and so is K.
            _kValue = value / RockImpedance * 1000.0
            _isKValuePressure = True
            UpdateCalculations()
            OnPropertyChanged(NameOf(KValuePressure))
            OnPropertyChanged(NameOf(KValue))
        End Set
    End Property

    Private _bValue As Double = Double.NaN
    ''' <summary>The slope B (the attenuation exponent).</summary>
    Public Property BValue As Double
        Get
            Return _bValue
        End Get
        Set(value As Double)
            ' B is kept only in custom entry with the Custom preset. Otherwise the refit replaces
            ' it, from the fit or from the preset's range.
            If _bValue.EffectivelyEquals(value, 0.00001) Then Return
            _bValue = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(BValue))
        End Set
    End Property

    Private _kValueOverlay As Double = Double.NaN
    Public Property KValueOverlay As Double
        Get
            Return _kValueOverlay
        End Get
        Set(value As Double)
            If _kValueOverlay.EffectivelyEquals(value, 0.00001) Then Return
            _kValueOverlay = value
            ' Uses the same conversion as KValue. Clearing the flag makes a later rock change keep
            ' this K and recompute the stress.
            _kValueOverlayPressure = value / 1000.0 * RockImpedance
            _isOverlayKValuePressure = False
            UpdateCalculations()
            OnPropertyChanged(NameOf(KValueOverlay))
            OnPropertyChanged(NameOf(KValueOverlayPressure))
        End Set
    End Property

    Private _kValueOverlayPressure As Double = Double.NaN
    Public Property KValueOverlayPressure As Double
        Get
            Return _kValueOverlayPressure
        End Get
        Set(value As Double)
            If _kValueOverlayPressure.EffectivelyEquals(value, 0.00001) Then Return
            _kValueOverlayPressure = value
            ' Setting the flag makes a later rock change keep this stress and recompute the
            ' overlay K.
            _kValueOverlay = value / RockImpedance * 1000.0
            _isOverlayKValuePressure = True
            UpdateCalculations()
            OnPropertyChanged(NameOf(KValueOverlayPressure))
            OnPropertyChanged(NameOf(KValueOverlay))
        End Set
    End Property

    Private _bValueOverlay As Double = Double.NaN
    Public Property BValueOverlay As Double
        Get
            Return _bValueOverlay
        End Get
        Set(value As Double)
            ' UpdateCalculations copies the overlay slope onto the model's overlay curve.
            If _bValueOverlay.EffectivelyEquals(value, 0.00001) Then Return
            _bValueOverlay = value
            UpdateCalculations()
            OnPropertyChanged(NameOf(BValueOverlay))
        End Set
    End Property

    ''' <summary>The rock's density (kg/m³) times its P-wave velocity (m/s); NaN without a rock.</summary>
    Public ReadOnly Property RockImpedance As Double
        Get
            If _rock Is Nothing Then Return Double.NaN
            ' For example, a density of 2.5 and a P-wave velocity of 4000 give 2.5 × 1000 × 4000 =
            ' 10,000,000.
            Return _rock.Density * 1000.0 * _rock.PWaveVelocity
        End Get
    End Property

#End Region

#Region "Results"

    Private _attenuationModel As AttenuationModel
    Public ReadOnly Property AttenuationModel As AttenuationModel
        Get
            Return _attenuationModel
        End Get
    End Property

    Private _currentAttenuationFileName As DataFileName
    Public Property CurrentAttenuationFileName As DataFileName
        Get
            Return _currentAttenuationFileName
        End Get
        Set(value As DataFileName)
            ' There is no equality check, so every assignment raises PropertyChanged.
            _currentAttenuationFileName = value
            OnPropertyChanged(NameOf(CurrentAttenuationFileName))
        End Set
    End Property

    Private _rockValidation As RockValidationObject
    Private ReadOnly Property RockValidation As RockValidationObject
        Get
            ' Created once on first use and shared by isRockValid and getRockErrorMessage.
            If _rockValidation Is Nothing Then _rockValidation = New RockValidationObject(True, True, False, False, False, False, False)
            Return _rockValidation
        End Get
    End Property

    ''' <summary>The rock has the density and P-wave velocity the equivalent values need.</summary>
    Public Function isRockValid() As Boolean
        Return RockValidation.isValid(_rock, True)
    End Function

    Public Function getRockErrorMessage() As String
        Return RockValidation.getErrorMessage(_rock, True)
    End Function

    ''' <summary>
    ''' Refits the line: the points get the rock's impedance and the entry mode; unless the
    ''' constants are entered by hand, K and B come from a least-squares line through the included
    ''' points in log-log space (log PPV = log K - B log SD); with a rock-strength preset, B is the
    ''' preset's slope. Then the chart's model is rebuilt.
    ''' </summary>
    Public Overrides Sub UpdateCalculations()
        Dim impedance = RockImpedance
        If _rowBindingList IsNot Nothing Then
            ' This runs before the fit so that each point holds the current impedance and entry
            ' flag when FitLine reads its EquivalentPPV.
            For Each p In _rowBindingList
                p.RockImpedance = impedance
                p.IsPPVDataEntry = _isPPVDataEntry
            Next
        End If

        If _isCustomDataEntry Then
            ' A preset takes B from its slope range at the chosen strength value. With no range,
            ' or with the Custom preset, B stays as typed. K is never fitted in custom entry.
            If _selectedRockTypeIndex <> RockStrengthPresets.RockStrengthType.Custom Then
                Dim range = RockStrengthPresets.GetSlopeRange(CType(_selectedRockTypeIndex, RockStrengthPresets.RockStrengthType))
                If range IsNot Nothing Then _bValue = range.GetValueInInverseRange(_rockStrengthRangeSelectedValue)
            End If
        Else
            ' In fitted entry both constants are overwritten, with NaN when fewer than two usable
            ' points remain.
            Dim fitted = FitLine()
            _kValue = fitted.Item1
            _bValue = fitted.Item2
        End If
        ' The stress form can lead only in custom entry. In fitted entry K comes from the fit, so
        ' the stress is derived from it even when isKValuePressure is set.
        If _isKValuePressure AndAlso _isCustomDataEntry Then
            _kValue = _kValuePressure / impedance * 1000.0
        Else
            _kValuePressure = _kValue / 1000.0 * impedance
        End If
        ' The overlay keeps whichever form was last entered and derives the other from the current
        ' impedance.
        If _isOverlayKValuePressure Then
            _kValueOverlay = _kValueOverlayPressure / impedance * 1000.0
        Else
            _kValueOverlayPressure = _kValueOverlay / 1000.0 * impedance
        End If

        ' A new model is built on every refit, so anything holding the old AttenuationModel must
        ' reread the property after the notification.
        _attenuationModel = New AttenuationModel(_rowBindingList, _kValueOverlay, _kValueOverlayPressure, _bValueOverlay, _isSimpleDataEntry, _isPPVDataEntry, _isCustomDataEntry, True)
        ' The main curve's K, B and rock are set only when the model has line data. The overlay B
        ' is set regardless, so OverlayAttenuationLineData must exist once the model is built.
        If _attenuationModel.AttenuationLineData IsNot Nothing Then
            _attenuationModel.AttenuationLineData.DefaultCurve.KValue = _kValue
            _attenuationModel.AttenuationLineData.DefaultCurve.BValue = _bValue
            _attenuationModel.AttenuationLineData.Rock = _rock
        End If
        _attenuationModel.OverlayAttenuationLineData.DefaultCurve.BValue = _bValueOverlay

        MyBase.UpdateCalculations()
        ' These fields were written directly above, bypassing their setters, so their
        ' notifications are raised here by hand.
        OnPropertyChanged(NameOf(KValue))
        OnPropertyChanged(NameOf(KValuePressure))
        OnPropertyChanged(NameOf(BValue))
        OnPropertyChanged(NameOf(AttenuationModel))
    End Sub

    ''' <summary>(K, B) of the least-squares line through the included points; NaN with fewer than two.</summary>
    Private Function FitLine() As Tuple(Of Double, Double)
        Dim xs As New List(Of Double)
        Dim ys As New List(Of Double)
        If _rowBindingList IsNot Nothing Then
            For Each p In _rowBindingList
                ' Points the user excluded, for example by clicking their marker on the chart,
                ' take no part in the fit.
                If p.ExcludeValue Then Continue For
                Dim x = If(_isSimpleDataEntry, p.CustomSD, p.CalculatedSD)
                Dim y = p.EquivalentPPV
                ' Logarithms need positive, finite values. Zero, negative, infinite and NaN values
                ' fail this test (NaN fails both comparisons with zero), so such a point is
                ' dropped.
                If x > 0 AndAlso y > 0 AndAlso Not Double.IsInfinity(x) AndAlso Not Double.IsInfinity(y) Then
                    xs.Add(System.Math.Log10(x))
                    ys.Add(System.Math.Log10(y))
                End If
            Next
        End If
        ' With fewer than two points there is no line to fit.
        If xs.Count < 2 Then Return Tuple.Create(Double.NaN, Double.NaN)
        ' Centred sums give the ordinary least-squares slope sxy / sxx in log space.
        Dim mx = xs.Average(), my = ys.Average()
        Dim sxy As Double = 0, sxx As Double = 0
        For i = 0 To xs.Count - 1
            sxy += (xs(i) - mx) * (ys(i) - my)
            sxx += (xs(i) - mx) * (xs(i) - mx)
        Next
        ' sxx is zero when every usable scaled distance is the same, which leaves the slope
        ' undefined.
        If sxx = 0 Then Return Tuple.Create(Double.NaN, Double.NaN)
        Dim slope = sxy / sxx
        ' Worked example: points (SD 10, PPV 100) and (SD 100, PPV 10) give logs (1, 2) and (2,
        ' 1), so mx = my = 1.5, sxy = -0.5, sxx = 0.5 and the slope is -1. That gives K = 10^(1.5
        ' + 1.5) = 1000 and B = 1, and indeed 1000 × 10^-1 = 100.
        Return Tuple.Create(System.Math.Pow(10, my - slope * mx), -slope)
    End Function

#End Region

#Region "Data files"

    ''' <summary>
    ''' Any of the three characters splits a line, so one file may mix them.
    ''' </summary>
    Private Shared ReadOnly Separators As Char() = {","c, ";"c, ControlChars.Tab}

    ''' <summary>
    ''' Reads measured points from a delimited text file (comma, semicolon or tab), one point a
    ''' line in the order Save writes them: hole, diameter (mm), depth (m), collar (m), explosive,
    ''' density (kg/m³), VOD (m/s), PPV (mm/s), stress (Pa), distance (m), scaled distance,
    ''' comments. Lines whose numbers don't read (a header) are skipped.
    ''' </summary>
    Public Sub LoadDataFromFile(path As String)
        Dim points As New List(Of AttenuationDataPoint)
        ' The whole file is read at once. A missing file throws here, before the current points
        ' change.
        For Each line In File.ReadAllLines(path)
            Dim f = line.Split(Separators)
            ' A line needs at least eleven fields. The twelfth, comments, is optional, and any
            ' fields after it are ignored.
            If f.Length < 11 Then Continue For
            ' The array has ten slots for nine numbers, and slot 9 is never written.
            Dim v(9) As Double
            Dim ok = True
            ' Field 0 (hole) and field 4 (explosive name) are text, so this loop skips them.
            For Each i In {1, 2, 3, 5, 6, 7, 8, 9, 10}
                Dim d As Double
                ' A blank numeric field reads as NaN rather than rejecting the line.
                If String.IsNullOrWhiteSpace(f(i)) Then
                    d = Double.NaN
                ElseIf Not Double.TryParse(f(i), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
                    ok = False
                    Exit For
                End If
                ' Packs the nine numbers without gaps: fields 1 to 3 go to slots 0 to 2 and fields
                ' 5 to 10 go to slots 3 to 8, so field 10 lands in slot 8.
                v(If(i < 4, i - 1, i - 2)) = d
            Next
            If Not ok Then Continue For
            points.Add(New AttenuationDataPoint(False, f(0), v(0), v(1), v(2), f(4), v(3), v(4), v(5), v(6), v(7), v(8), If(f.Length > 11, f(11), String.Empty)))
        Next
        ' The setter hooks the new list and refits once. The old points are replaced even when the
        ' file yields none, and the file name is not recorded.
        RowBindingList = New BindingList(Of AttenuationDataPoint)(points)
    End Sub

    ''' <summary>Writes the points to the current data file, or to a new one named after the calculator in the attenuation folder.</summary>
    Public Sub Save()
        Dim path As String
        If _currentAttenuationFileName IsNot Nothing Then
            path = _currentAttenuationFileName.Path
        Else
            ' CreateDirectory does nothing when the folder already exists.
            Directory.CreateDirectory(ProjectConstants.DefaultAttenuationFolderPath)
            ' Name falls back to "Attenuation" when empty, and an existing file of that name is
            ' overwritten.
            path = IO.Path.Combine(ProjectConstants.DefaultAttenuationFolderPath, If(String.IsNullOrEmpty(Name), "Attenuation", Name) & ProjectConstants.DelimitedFileExtension)
        End If
        ' Invariant culture keeps "." as the decimal mark, so LoadDataFromFile's invariant parse
        ' reads the numbers back. NaN is written as "NaN", which that parse also accepts.
        Dim ic = Globalization.CultureInfo.InvariantCulture
        ' The header row fails the numeric parse on reading, so LoadDataFromFile skips it.
        Dim lines As New List(Of String) From {"HoleId,HoleDiameter,HoleDepth,HoleCollar,ExplosiveName,ExplosiveDensity,ExplosiveDetonationVelocity,SensorPPV,SensorPressure,SensorDistance,ScaledDistance,Comments"}
        If _rowBindingList IsNot Nothing Then
            For Each p In _rowBindingList
                ' The column order matches what LoadDataFromFile reads, and the scaled-distance
                ' column is written from CustomSD.
                lines.Add(String.Join(",", p.HoleId, p.HoleDiameter.ToString(ic), p.HoleDepth.ToString(ic), p.HoleCollar.ToString(ic), p.ExplosiveName,
                                      p.ExplosiveDensity.ToString(ic), p.ExplosiveDetonationVelocity.ToString(ic), p.SensorPPV.ToString(ic),
                                      p.SensorPressure.ToString(ic), p.SensorDistance.ToString(ic), p.CustomSD.ToString(ic), p.Comments))
            Next
        End If
        File.WriteAllLines(path, lines)
        ' Set through the property so listeners see the new path, and later saves reuse this file.
        CurrentAttenuationFileName = New DataFileName(path)
    End Sub

    ''' <summary>Empties the calculator: no points, rock, explosive or constants.</summary>
    Public Sub Clear()
        ' Fields are reset directly. The entry-mode flags, preset, comments and name keep their
        ' values.
        _rock = Nothing
        _selectedExplosive = Nothing
        ExplosiveProperties.Update(CType(Nothing, Explosive))
        _kValueOverlay = Double.NaN
        _kValueOverlayPressure = Double.NaN
        _bValueOverlay = Double.NaN
        _kValue = Double.NaN
        _kValuePressure = Double.NaN
        _bValue = Double.NaN
        _currentAttenuationFileName = Nothing
        ' The setter refits with the cleared values and raises the K, B and model notifications.
        ' Rock and SelectedExplosive are raised by hand below because their setters were bypassed.
        RowBindingList = New BindingList(Of AttenuationDataPoint)
        OnPropertyChanged(NameOf(Rock))
        OnPropertyChanged(NameOf(SelectedExplosive))
    End Sub

#End Region

End Class
