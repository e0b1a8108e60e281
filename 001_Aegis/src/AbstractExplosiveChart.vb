' Base user control for charts that plot an explosive's VOD against diameter, with an optional
' series marking a design diameter. Derived classes build their series in setupPlot and redraw
' them in UpdatePlots and UpdateDesignPlot. The base class calls these hooks when the explosive,
' the design flag, the design diameter or the unit choice changes. Its shared helpers check that
' the explosive has usable data, bound the plotted diameter range and pick clamped or unclamped
' VOD.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Charts
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Partial Public MustInherit Class AbstractExplosiveChart
    Inherits UserControl
    Implements IBaseOrTargetUnit

    Protected _designSeries As ChartSeries
    ' Diameters in the base unit and in inches, as the explosive calculator (the charts' host that hands
    ' them its design diameter) shows them.
    Protected _diameterConverter As New LengthConverter(Length.Unit.[in])
    Protected _explosive As Explosive
    Protected _showDesignValue As Boolean
    Protected _designDiameter As Double

    Public Const PI_DESIGN_DIAMETER As String = "DesignDiameter"

    Protected _DisplayBaseUnits As Boolean

    Protected MustOverride Sub setupPlot()

    ''' <summary>The series are made at once in the units set, and again when the units change.</summary>
    Public Sub New()
        InitializeComponent()
        ' This overridable call runs from the base constructor, so a derived class's field
        ' initializers and constructor body have not yet run when setupPlot executes.
        setupPlot()
    End Sub

    Public MustOverride Sub UpdatePlots()
    Public MustOverride Sub UpdateDesignPlot()

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Explosive As Explosive
        Get
            Return _explosive
        End Get
        Set(value As Explosive)
            ' The comparison is by reference, so assigning the same instance again does not
            ' redraw; changes made inside an existing Explosive need their own UpdatePlots call.
            If _explosive IsNot value Then
                _explosive = value
                UpdatePlots()
            End If

        End Set
    End Property

    <DefaultValue(False)>
    Public Property ShowDesignValue As Boolean
        Get
            Return _showDesignValue
        End Get
        Set(value As Boolean)
            If _showDesignValue <> value Then
                _showDesignValue = value
                ' Toggles visibility, so _designSeries must already exist; when shown, the plots
                ' are recalculated to pick up any diameter change made while hidden.
                _designSeries.Visible = _showDesignValue
                If _showDesignValue Then
                    UpdatePlots()
                    UpdateDesignPlot()
                End If
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignDiameter As Double
        Get
            Return _designDiameter
        End Get
        Set(value As Double)
            ' A value that EffectivelyEquals treats as equal at 0.00001 is dropped. While the
            ' design series is hidden, a new diameter is only stored, and the redraw waits until
            ' ShowDesignValue turns on.
            If Not _designDiameter.EffectivelyEquals(value, 0.00001) Then
                _designDiameter = value
                If _showDesignValue Then
                    UpdateDesignPlot()
                End If
            End If
        End Set
    End Property

    Public Property UsePracticalVOD As Boolean

#Region "Methods"

    ''' <summary>
    ''' Valid needs a non-null explosive and a positive, non-NaN critical diameter. It also needs
    ''' either a positive, non-NaN loaded density or VOD parameters with DensityDefined, because
    ''' AndAlso binds tighter than OrElse.
    ''' </summary>
    Protected Function ExplosiveValid() As Boolean
        Dim valid As Boolean

        If _explosive IsNot Nothing Then
            If _explosive.CriticalDiameter > 0 AndAlso Not Double.IsNaN(_explosive.CriticalDiameter) Then
                If _explosive.LoadedDensity > 0 AndAlso Not Double.IsNaN(_explosive.LoadedDensity) OrElse _
                    (_explosive.VODParameters IsNot Nothing AndAlso _explosive.VODParameters.DensityDefined) Then
                    valid = True
                Else
                    valid = False
                End If
            Else
                valid = False
            End If
        Else
            valid = False
        End If

        Return valid
    End Function

    Protected Function CalculatePlotStart() As Double
        Dim plotStart As Double

        If _explosive IsNot Nothing Then
            'get minimum of critical diameter and min manufactured diameter
            plotStart = Math.Min(_explosive.MinimumManufacturedDiameter, _
                                 _explosive.CriticalDiameter)
        Else
            plotStart = 0
        End If

        Return plotStart
    End Function

    Protected Function CalculatePlotEnd() As Double
        Dim plotEnd As Double

        If _explosive IsNot Nothing Then
            plotEnd = Math.Max(_explosive.MaximumManufacturedDiameter, _
                               _explosive.IdealDiameter)

            ' For example, a maximum manufactured diameter of 150, an ideal diameter of 120 and a
            ' shown design diameter of 200 give 200, and then 210 after the margin below.
            If ShowDesignValue Then
                plotEnd = Math.Max(plotEnd, DesignDiameter)
            End If

            plotEnd += 10
        Else
            plotEnd = 0
        End If

        Return plotEnd
    End Function

    Protected Function GetVOD(ByVal diameter As Double) As Double
        'Get VOD based on whether showing practical/base unit values
        Dim VOD As Double

        ' GetVOD and GetUnclampedVOD are both read through the Explosive property, so callers
        ' should check ExplosiveValid first.
        If UsePracticalVOD Then 'GetPracticalVOD
            VOD = Explosive.GetVOD(diameter)
        Else 'GetVOD
            VOD = Explosive.GetUnclampedVOD(diameter)
        End If

        Return VOD
    End Function


#End Region


    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            ' Only setupPlot runs on a change; this setter does not call UpdatePlots itself.
            If _DisplayBaseUnits <> value Then
                _DisplayBaseUnits = value
                setupPlot()
            End If
        End Set
    End Property


End Class
