' Holds the inputs and results of an overlap calculation for a view to bind to, and reruns
' OverlapCalculatorModel when a value that drives it changes. Two flags pick, per axis, which edit
' triggers a rerun: with CalculateSpacingOverlap set, Spacing edits recalculate and SpacingOverlap
' edits do not; with it clear, the reverse. Burden works the same way with CalculateBurdenOverlap,
' and BreakRadius edits always recalculate. UpdateCalculations writes results back through the
' setters, so each change raises PropertyChanged plus its own Changed event, and a setter may
' start a nested recalculation.
Imports UUBase.Common.Math
Imports UUBase.Common.Core.Break
Imports UUBase.Extensions


Public Class OverlapCalculatorController
    Inherits AbstractCalculatorController

#Region " Public Constants "

    Public Shared Title As String = My.Resources.UI_Strings.str_Overlap

    ''' <summary>
    ''' Each identifier's text is the same as the property name passed to OnPropertyChanged, so
    ''' either can be matched against a PropertyChanged argument.
    ''' </summary>
    Public Const PI_BREAK_RADIUS As String = "BreakRadius"
    Public Const PI_SPACING As String = "Spacing"
    Public Const PI_BURDEN As String = "Burden"
    Public Const PI_SPACING_OVERLAP As String = "SpacingOverlap"
    Public Const PI_BURDEN_OVERLAP As String = "BurdenOverlap"
    Public Const PI_CALCULATE_SPACING_OVERLAP As String = "CalculateSpacingOverlap"
    Public Const PI_CALCULATE_BURDEN_OVERLAP As String = "CalculateBurdenOverlap"
    Public Const PI_STAGGERED As String = "Staggered"

#End Region

#Region " Public Events "

    ''' <summary>
    ''' Raised at the end of each UpdateCalculations run; because result setters can start nested
    ''' runs, one edit may raise it more than once.
    ''' </summary>
    Public Event CalculationUpdated As EventHandler

    ''' <summary>
    ''' Raised with PropertyChanged for the values the calculation sets: the view's boxes follow these (Mono's bindings
    ''' follow a property's own Changed event, not PropertyChanged).
    ''' </summary>
    Public Event SpacingChanged As EventHandler
    Public Event BurdenChanged As EventHandler
    Public Event SpacingOverlapChanged As EventHandler
    Public Event BurdenOverlapChanged As EventHandler
    Public Event StaggeredChanged As EventHandler

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Backing fields start at zero and False in a new instance; Clear sets the doubles to NaN.
    ''' </summary>
    Private m_breakRadius As Double

    Private m_spacing As Double
    Private m_burden As Double

    Private m_spacingOverlap As Double
    Private m_burdenOverlap As Double

    ''' <summary>
    ''' Mode flags read by the value setters to decide whether an edit recalculates; they are also
    ''' passed to the model on each run.
    ''' </summary>
    Private m_calculateSpacingOverlap As Boolean
    Private m_calculateBurdenOverlap As Boolean
    Private m_staggered As Boolean

#End Region

    Public Sub New()
    End Sub

    ''' <summary>The calculator as a saved workbook kept it.</summary>
    Public Sub New(breakRadius As Double, spacing As Double, spacingOverlap As Double, calculateSpacingOverlap As Boolean,
                   burden As Double, burdenOverlap As Double, calculateBurdenOverlap As Boolean, comments As String, name As String)
        ' BreakRadius is assigned before the flags and runs a calculation under the default False
        ' flags; the flags are then set before the spacing, burden and overlap values so those
        ' setters recalculate under the saved mode. Staggered is not restored here and comes only
        ' from a calculation.
        Me.BreakRadius = breakRadius
        Me.CalculateSpacingOverlap = calculateSpacingOverlap
        Me.CalculateBurdenOverlap = calculateBurdenOverlap
        Me.Spacing = spacing
        Me.SpacingOverlap = spacingOverlap
        Me.Burden = burden
        Me.BurdenOverlap = burdenOverlap
        Me.Comments = comments
        Me.Name = name
    End Sub

#Region " Public Properties "

    Public Property BreakRadius() As Double
        Get
            Return m_breakRadius
        End Get
        Set(ByVal value As Double)
            ' Changes within 0.0001 of the stored value are ignored: no recalculation and no
            ' event.
            If DoubleHelper.DoubleEquals(Me.m_breakRadius, value, 0.0001) Then Exit Property

            Me.m_breakRadius = value
            Me.UpdateCalculations()

            Me.OnPropertyChanged(NameOf(BreakRadius))
        End Set
    End Property

    Public Property Spacing() As Double
        Get
            Return m_spacing
        End Get
        Set(ByVal value As Double)
            ' Tolerance 0.000001 here, and 0.0000001 for the overlaps; a rerun that returns values
            ' within these tolerances stops the setters from recalculating again.
            If DoubleHelper.DoubleEquals(Me.m_spacing, value, 0.000001) Then Exit Property

            Me.m_spacing = value
            ' Only a driving edit reruns the model; with the flag clear, Spacing is a result and
            ' is stored as given.
            If (Me.CalculateSpacingOverlap) Then
                Me.UpdateCalculations()
            End If

            Me.OnPropertyChanged(NameOf(Spacing))
            RaiseEvent SpacingChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property Burden() As Double
        Get
            Return m_burden
        End Get
        Set(ByVal value As Double)
            If DoubleHelper.DoubleEquals(Me.m_burden, value, 0.000001) Then Exit Property

            Me.m_burden = value
            If (Me.CalculateBurdenOverlap) Then
                Me.UpdateCalculations()
            End If

            Me.OnPropertyChanged(NameOf(Burden))
            RaiseEvent BurdenChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property SpacingOverlap() As Double
        Get
            Return m_spacingOverlap
        End Get
        Set(ByVal value As Double)
            If DoubleHelper.DoubleEquals(Me.m_spacingOverlap, value, 0.0000001) Then Exit Property

            Me.m_spacingOverlap = value
            ' Inverse of the Spacing setter: the overlap drives the calculation only when the
            ' overlap is not being calculated.
            If (Not Me.CalculateSpacingOverlap) Then
                Me.UpdateCalculations()
            End If

            Me.OnPropertyChanged(NameOf(SpacingOverlap))
            RaiseEvent SpacingOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property BurdenOverlap() As Double
        Get
            Return m_burdenOverlap
        End Get
        Set(ByVal value As Double)
            If DoubleHelper.DoubleEquals(Me.m_burdenOverlap, value, 0.0000001) Then Exit Property

            Me.m_burdenOverlap = value
            If (Not Me.CalculateBurdenOverlap) Then
                Me.UpdateCalculations()
            End If

            Me.OnPropertyChanged(NameOf(BurdenOverlap))
            RaiseEvent BurdenOverlapChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property CalculateSpacingOverlap() As Boolean
        Get
            Return m_calculateSpacingOverlap
        End Get
        Set(ByVal value As Boolean)
            ' Switching mode only stores the flag and raises PropertyChanged; no recalculation
            ' runs until a driving value is next set.
            If Me.m_calculateSpacingOverlap = value Then Exit Property

            Me.m_calculateSpacingOverlap = value

            Me.OnPropertyChanged(NameOf(CalculateSpacingOverlap))
        End Set
    End Property

    Public Property CalculateBurdenOverlap() As Boolean
        Get
            Return m_calculateBurdenOverlap
        End Get
        Set(ByVal value As Boolean)
            If Me.m_calculateBurdenOverlap = value Then Exit Property

            Me.m_calculateBurdenOverlap = value

            Me.OnPropertyChanged(NameOf(CalculateBurdenOverlap))
        End Set
    End Property

#End Region

#Region " Public Functions "

    Public Sub Clear()
        ' Writes fields directly, bypassing the setters, so no calculation runs and only
        ' PropertyChanged is raised, not the per-property Changed events. The mode flags and
        ' Staggered keep their values.
        m_breakRadius = Double.NaN
        m_burden = Double.NaN
        m_burdenOverlap = Double.NaN
        m_spacing = Double.NaN
        m_spacingOverlap = Double.NaN

        _comments = String.Empty

        Me.OnPropertyChanged(NameOf(BreakRadius))
        Me.OnPropertyChanged(NameOf(Burden))
        Me.OnPropertyChanged(NameOf(BurdenOverlap))
        Me.OnPropertyChanged(NameOf(Spacing))
        Me.OnPropertyChanged(NameOf(SpacingOverlap))
        Me.OnPropertyChanged(NameOf(Comments))

    End Sub

    Public Overrides Sub UpdateCalculations()
        ' Each run builds a fresh model from the current stored values and both mode flags;
        ' nothing is kept between runs.
        Dim c = New OverlapCalculatorModel(Me.m_breakRadius, Me.Spacing, Me.Burden, Me.SpacingOverlap, Me.BurdenOverlap, Me.CalculateSpacingOverlap, Me.CalculateBurdenOverlap)

        ' Results go through the setters rather than the fields so bound views get change events;
        ' a setter whose value changed and whose flag marks it as driving calls UpdateCalculations
        ' again before this run finishes.
        Me.Staggered = c.Staggered
        Me.Spacing = c.PatternSpacing
        Me.Burden = c.PatternBurden
        Me.SpacingOverlap = c.SpacingOverlap
        Me.BurdenOverlap = c.BurdenOverlap

        RaiseEvent CalculationUpdated(Me, New EventArgs)
    End Sub

    Public Property Staggered As Boolean
        Get
            Return m_staggered
        End Get
        Set(value As Boolean)
            ' Set only from calculation results in this class, and raises StaggeredChanged so
            ' views can follow it.
            If value = m_staggered Then Exit Property

            m_staggered = value

            Me.OnPropertyChanged(NameOf(Staggered))
            RaiseEvent StaggeredChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Function IsDataEquivalent(other As OverlapCalculatorController) As Boolean
        If other Is Nothing Then Return False
        If Me Is other Then Return True

        ' Staggered is left out because it is derived from the other values; doubles use
        ' EffectivelyEquals rather than exact equality.
        Return Me.BreakRadius.EffectivelyEquals(other.BreakRadius) AndAlso
            Me.Spacing.EffectivelyEquals(other.Spacing) AndAlso
            Me.Burden.EffectivelyEquals(other.Burden) AndAlso
            Me.SpacingOverlap.EffectivelyEquals(other.SpacingOverlap) AndAlso
            Me.BurdenOverlap.EffectivelyEquals(other.BurdenOverlap) AndAlso
            Me.CalculateSpacingOverlap = other.CalculateSpacingOverlap AndAlso
            Me.CalculateBurdenOverlap = other.CalculateBurdenOverlap AndAlso
            Me.Comments = other.Comments
    End Function

    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            ' Emptiness means matching a newly constructed controller, so each read allocates one
            ' and compares against its default zero values, False flags and default Comments.
            Dim t = New OverlapCalculatorController
            Return Me.IsDataEquivalent(t)
        End Get
    End Property

#End Region

End Class
