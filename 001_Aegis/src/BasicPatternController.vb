' Holds the spacing, burden and hole diameter of a rectangular pattern, derives the
' spacing-to-burden ratio, and rebuilds a BasicPattern whenever one of those three inputs changes.
' A setter for an input runs updatePattern, which sets SBRatio and then Pattern, so listeners get
' PropertyChanged for the ratio, then PatternChanged, then PropertyChanged for the input itself.
' SetPattern goes the other way: it loads every backing field from an existing pattern without
' running the setters, then raises all four PropertyChanged events and one PatternChanged.
' Validation helpers hand hole diameter checks to HoleDiameterValidationObject and test the ratio
' against 1.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Extensions

''' <summary>
''' Interface for Controls which allow the user to select a Basic Rectangular Pattern
''' </summary>
Public Class BasicPatternController
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Delegate Sub PatternChangedEventHandler(sender As Object, e As EventArgs)
    Public Event PatternChanged As PatternChangedEventHandler

    Public Sub OnPatternChanged()
        RaiseEvent PatternChanged(Me, New EventArgs())
    End Sub


    Private _pattern As BasicPattern
    Public Property Pattern As BasicPattern
        Get
            If _pattern IsNot Nothing Then
                ' Callers get the result of Clone rather than the stored reference, so changes
                ' they make are not made through the controller's own instance.
                Return _pattern.Clone()
            End If
            Return Nothing
        End Get
        Protected Set(value As BasicPattern)
            ' Shared Object.Equals catches the same reference and both Nothing, so assigning the
            ' current pattern raises no PatternChanged.
            If Equals(value, _pattern) Then Exit Property
            Me._pattern = value

            Me.OnPatternChanged()
        End Set
    End Property


#Region "Pattern Properties"
    Public Const PI_SPACING As String = "Spacing"
    Protected _spacing As Double
    Public Overridable Property Spacing() As Double
        Get
            Return _spacing
        End Get
        Set(value As Double)
            ' When EffectivelyEquals reports a match, nothing is rebuilt and no event fires.
            If value.EffectivelyEquals(_spacing) Then Exit Property
            _spacing = value
            Me.updatePattern()

            Me.OnPropertyChanged(PI_SPACING)
        End Set
    End Property

    Public Const PI_BURDEN As String = "Burden"
    Protected _burden As Double
    Public Overridable Property Burden() As Double
        Get
            Return _burden
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_burden) Then Exit Property
            _burden = value
            Me.updatePattern()

            Me.OnPropertyChanged(PI_BURDEN)
        End Set
    End Property

    Public Const PI_SB_RATIO As String = "SBRatio"
    Private _sb_ratio As Double
    Public Property SBRatio() As Double
        Get
            Return _sb_ratio
        End Get
        Protected Set(value As Double)
            If value.EffectivelyEquals(_sb_ratio) Then Exit Property
            _sb_ratio = value

            Me.OnPropertyChanged(PI_SB_RATIO)
        End Set
    End Property

    Public Const PI_HOLE_DIAMETER As String = "HoleDiameter"
    Private _hd As Double
    Public Property HoleDiameter As Double
        Get
            Return _hd
        End Get
        Set(value As Double)
            If value.EffectivelyEquals(_hd) Then Exit Property
            _hd = value
            Me.updatePattern()
            Me.OnPropertyChanged(PI_HOLE_DIAMETER)
        End Set
    End Property

    Private Sub updatePattern()
        ' The ratio is only calculated when both spacing and burden are nonzero and not NaN;
        ' otherwise it becomes NaN. The factory is still called with whatever values are stored,
        ' NaN included.
        Me.SBRatio = If(_spacing.isNanOrZero OrElse _burden.isNanOrZero, Double.NaN, BasicPattern.CalculateSBRatio(_spacing, _burden))
        Me.Pattern = BasicPatternFactory.CreateBasicPattern(_hd, _spacing, _burden)
    End Sub

#End Region

    Public Sub Clear()
        ' Each input setter rebuilds the pattern, so Pattern is set to Nothing last to undo
        ' whatever the factory built from the NaN values.
        Me.Burden = Double.NaN
        Me.Spacing = Double.NaN
        Me.SBRatio = Double.NaN
        Me.HoleDiameter = Double.NaN
        Me.Pattern = Nothing
    End Sub

    Public Sub SetPattern(new_pattern As BasicPattern)
        ' Fields are written directly, so updatePattern and the change checks are skipped, the
        ' ratio comes from the pattern rather than being recomputed, and every event fires even
        ' when nothing changed. A Nothing pattern sets every value to NaN.
        _pattern = new_pattern
        _spacing = If(new_pattern Is Nothing, Double.NaN, new_pattern.Spacing)
        _burden = If(new_pattern Is Nothing, Double.NaN, new_pattern.Burden)
        _sb_ratio = If(new_pattern Is Nothing, Double.NaN, new_pattern.SpacingToBurdenRatio)
        _hd = If(new_pattern Is Nothing, Double.NaN, new_pattern.HoleDiameter)

        Me.OnPropertyChanged(PI_BURDEN)
        Me.OnPropertyChanged(PI_SPACING)
        Me.OnPropertyChanged(PI_SB_RATIO)
        Me.OnPropertyChanged(PI_HOLE_DIAMETER)

        Me.OnPatternChanged()
    End Sub


#Region "Equals"
    Public Overloads Function IsDataEquivalent(other As BasicPatternController) As Boolean

        If other Is Nothing Then
            Return False
        End If

        ' Values are compared in the order hole diameter, spacing, burden, ratio, and the first
        ' mismatch returns False; Pattern itself is not compared.
        If Me Is other Then
            Return True
        End If

        If Me.HoleDiameter.EffectivelyEquals(other.HoleDiameter) = False Then
            Return False
        End If

        If Me.Spacing.EffectivelyEquals(other.Spacing) = False Then
            Return False
        End If

        If Me.Burden.EffectivelyEquals(other.Burden) = False Then
            Return False
        End If

        If Me.SBRatio.EffectivelyEquals(other.SBRatio) = False Then
            Return False
        End If

        Return True
    End Function

#End Region

#Region "Hole Diameter Validation"
    ''' <summary>
    ''' Returns true if the hole diameter is a positive value and larger than any existing charges in the current drill pattern.
    ''' </summary>
    ''' <returns></returns>
    Public Function isHoleDiameterValid(selected_explosive As Explosive) As Boolean
        ' Checks the stored HoleDiameter, whereas getHoleDiameterError below checks the diameter
        ' it is given.
        Return HoleDiameterValidationObject.isValid(Me.HoleDiameter, selected_explosive)
    End Function

    Public Function getHoleDiameterError(hole_diameter As Double, selected_explosive As Explosive, minimum_diameter_str As String) As String
        Return HoleDiameterValidationObject.getErrorMessage(hole_diameter, selected_explosive, minimum_diameter_str)
    End Function

#End Region

#Region "SB Ratio Validation"
    Public Function isSBRatioEmpty() As Boolean
        Return Me.SBRatio.isNanOrZero()
    End Function

    ''' <summary>
    ''' Returns true if the ratio of spacing to burden is greater than or equal to 1. 
    ''' This is a general rule of thumb, or universally enforced requirement.
    ''' </summary>
    ''' <returns></returns>
    Public Function isSBRatioValid() As Boolean
        ' A NaN ratio compares false, so an empty ratio is never valid.
        Return (Me.SBRatio >= 1.0)
    End Function

    Public Function getSBRatioError() As String
        ' A NaN ratio also compares false here and gets an empty message; isSBRatioEmpty tells
        ' that case apart.
        If (Me.SBRatio < 1) Then
            Return My.Resources.UI_Strings.str_The_spacing_to_burden_ratio_should_not
        End If
        Return String.Empty
    End Function
#End Region



End Class
