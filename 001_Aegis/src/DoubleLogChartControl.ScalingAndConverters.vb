' Keeps the axis limits and unit choices for a log-log chart control, and picks the unit
' converters it plots with. Each limit setter rounds its value to a power of ten, keeps X inside
' AbsMin and AbsMax, redraws through UpdatePlot and reports the change through
' InvokeMessageAppended. The IsPointBlastType, IsWeightScaled and IsPPVShown flags, together with
' DisplayBaseUnits, decide which converter the Current…Converter properties return. Each cached
' converter is built on its first request and reused after that.
' InitChartDerivedPropertiesAndVariables resets the mouse and tooltip state, gives both curve
' point lists new empty instances and refreshes the axis titles.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry


Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl
    Implements IBaseOrTargetUnit
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements CalteNor.IDisplayDecimals

#Region " Private Declarations "
    Private m_intPointMouseCursorIsOver As System.Drawing.Point
    Private m_pntTooltipCoordinates As Point2    'This hold the coordinates of the point being observed using the tooltip, and serves as a boolean to indicate to draw the tooltip or not.
    Private m_intTooltipOffsetX As Integer
    Private m_intTooltipOffsetY As Integer
    Private m_blnIsToolTipOn As Boolean
    ''' <summary>
    ''' LineSetList returns this reference itself, not a copy, so callers that change the list's
    ''' contents change the chart's own data.
    ''' </summary>
    Private m_lstLineSetList As List(Of UUBase.Common.Core.Break.AttenuationReflectionLine)
    ''' <summary>
    ''' AbsMax and AbsMin are the outer bounds that the XMax and XMin setters clamp to; the setters
    ''' here do not check the Y axis against them.
    ''' </summary>
    Private m_dblAbsMax As Double
    Private m_dblAbsmin As Double
    ''' <summary>
    ''' The four current axis limits below are kept as powers of ten or as zero by their setters;
    ''' the only exception is an X value clamped to AbsMin or AbsMax, which is stored exactly as
    ''' given.
    ''' </summary>
    Private m_dblYMin As Double
    Private m_dblYMax As Double
    Private m_dblXMin As Double
    Private m_dblXMax As Double
    Private m_blnIsPointBlastType As Boolean
    Private m_blnIsWeightScaled As Boolean
    Private m_blnIsPPVShown As Boolean
    ''' <summary>
    ''' Converter cache: each field stays Nothing until the matching Current…Converter property
    ''' first asks for it. The plain fields serve DisplayBaseUnits = True; the Grouped fields and
    ''' m_converterPressureB serve False.
    ''' </summary>
    Private m_converterVelocity As VelocityConverter
    Private m_converterVelocityGrouped As VelocityConverter
    Private m_converterPressure As PressureConverter
    Private m_converterPressureB As PressureConverter
    Private m_converterCylindricalSD As CylindricalScaledDistanceConverter
    Private m_converterCylindricalSDE As CylindricalScaledDistanceByEnergyConverter
    Private m_converterSphericalSD As SphericalScaledDistanceConverter
    Private m_converterSphericalSDE As SphericalScaledDistanceByEnergyConverter
    Private m_converterCylindricalSDGrouped As CylindricalScaledDistanceConverter
    Private m_converterCylindricalSDEGrouped As CylindricalScaledDistanceByEnergyConverter
    Private m_converterSphericalSDGrouped As SphericalScaledDistanceConverter
    Private m_converterSphericalSDEGrouped As SphericalScaledDistanceByEnergyConverter
    Private m_lstCurveLimitPoints As List(Of Point3)
    Private m_lstStaticCurvePoints As List(Of Point3)
#End Region

    ''' <summary>
    ''' Resets the state derived from the chart rather than from user settings. It must run before
    ''' the curve point lists are used, because it is where they receive their instances.
    ''' </summary>
    Private Sub InitChartDerivedPropertiesAndVariables()
        m_intPointMouseCursorIsOver = New System.Drawing.Point(0, 0)
        m_pntTooltipCoordinates = Nothing
        ' Assigning Nothing to an Integer stores 0, so both tooltip offsets start at zero.
        m_intTooltipOffsetX = Nothing
        m_intTooltipOffsetY = Nothing
        m_lstCurveLimitPoints = New List(Of Point3)
        m_lstStaticCurvePoints = New List(Of Point3)

        ' Titles are refreshed last so they match whatever flag values are current when
        ' initialisation runs.
        DisplayCorrectAxisUnitTitles()
    End Sub

#Region " Chart Properties "

#Region " Tooltip "

    Private m_blnIsAttenuationOnly As Boolean
    Public Property IsAttenuationOnly() As Boolean
        Get
            Return m_blnIsAttenuationOnly
        End Get
        Set(ByVal value As Boolean)
            m_blnIsAttenuationOnly = value
        End Set
    End Property


    Public Property IsToolTipOn() As Boolean
        Get
            Return m_blnIsToolTipOn
        End Get
        Set(ByVal value As Boolean)
            m_blnIsToolTipOn = value
            ' The WinForms tooltip component is switched together with the flag, so turning the
            ' property off also stops ToolTip1 from popping up.
            ToolTip1.Active = value
        End Set
    End Property

#End Region

#Region " Appearance "

    ''' <summary>
    ''' Hidden from designer serialization so the form designer does not try to write the list into
    ''' generated code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LineSetList() As List(Of UUBase.Common.Core.Break.AttenuationReflectionLine)
        Get
            Return m_lstLineSetList
        End Get
    End Property


    <System.ComponentModel.DefaultValue("AttenuationTitle")> Public Property Title() As String
        Get
            ' The title is looked up by the name "AttenuationTitle" in PrimaryChart.Titles, so a
            ' title with that name must already exist on PrimaryChart.
            Return PrimaryChart.Titles("AttenuationTitle").Text
        End Get
        Set(ByVal value As String)
            PrimaryChart.Titles("AttenuationTitle").Text = value
        End Set
    End Property

    <System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.DefaultValue(1000.0), _
    System.ComponentModel.Description("Absolute Max X value the chart will allow.")> Public Property AbsMax() As Double
        Get
            Return m_dblAbsMax
        End Get
        Set(ByVal value As Double)
            ' The setter only stores the bound; it neither re-clamps the current XMax nor redraws.
            ' The new bound takes effect on the next XMax assignment.
            If m_dblAbsMax = value Then Exit Property
            m_dblAbsMax = value
        End Set
    End Property

    <System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.Description("Absolute Min X value the chart will allow."), _
    System.ComponentModel.DefaultValue(0.0001)> Public Property AbsMin() As Double
        Get
            Return m_dblAbsmin
        End Get
        Set(ByVal value As Double)
            ' Like AbsMax, this only stores the bound; XMin is clamped against it the next time
            ' XMin is set.
            If m_dblAbsmin = value Then Exit Property
            m_dblAbsmin = value
        End Set
    End Property


    <System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.Description("Current Min Y value of the chart."), _
    System.ComponentModel.DefaultValue(0.0)> Public Property YMin() As Double
        Get
            Return m_dblYMin
        End Get
        Set(ByVal value As Double)
            ' The comparison is against the stored, rounded value, so assigning an unrounded value
            ' such as 0.37 again still counts as a change and redraws again.
            If m_dblYMin <> value Then
                If value < YMax AndAlso value > 0.0 Then
                    ' Rounds down to a power of ten. Example: 0.37 gives Log10 ≈ −0.43, Floor −1,
                    ' so YMin becomes 0.1.
                    m_dblYMin = 10 ^ (System.Math.Floor(System.Math.Log10(value)))
                ElseIf value <= 0.0 Then
                    m_dblYMin = 0.0
                ElseIf value >= YMax AndAlso (YMax <> 0.0 OrElse value >= Chart1.ChartAreas(0).AxisY.Maximum) Then
                    m_dblYMin = 10 ^ (System.Math.Floor(System.Math.Log10(value)))
                    m_dblYMax = 10 ^ (System.Math.Ceiling(System.Math.Log10(value)) + 1)
                ElseIf value >= YMax AndAlso YMax = 0.0 AndAlso value < Chart1.ChartAreas(0).AxisY.Maximum Then
                    m_dblYMin = 10 ^ (System.Math.Floor(System.Math.Log10(value)))
                End If
                ' The redraw and the message run whenever the value differed, even if no branch
                ' stored anything.
                UpdatePlot()
                InvokeMessageAppended("Chart Scaling change.")
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.Description("Current Max Y value of the chart."), _
    System.ComponentModel.DefaultValue(0.0)> Public Property YMax() As Double
        Get
            Return m_dblYMax
        End Get
        Set(ByVal value As Double)
            If m_dblYMax <> value Then
                ' Rounds up to a power of ten. Example: 370 gives Log10 ≈ 2.57, Ceiling 3, so YMax
                ' becomes 1000. A positive value at or below YMin matches no branch, so YMax is
                ' left unchanged, yet the plot is still redrawn.
                If value > YMin AndAlso value > 0.0 Then
                    m_dblYMax = 10 ^ (System.Math.Ceiling(System.Math.Log10(value)))
                ElseIf value <= 0.0 Then
                    m_dblYMax = 0.0
                End If
                UpdatePlot()
                InvokeMessageAppended("Chart Scaling change.")
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Current Min X value of the chart."), _
    System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.DefaultValue(0.1)> Public Property XMin() As Double
        Get
            Return m_dblXMin
        End Get
        Set(ByVal value As Double)
            If m_dblXMin <> value Then
                ' The AbsMin clamp is tested first, so with a positive AbsMin any zero or negative
                ' value is clamped to AbsMin. The <= 0 branch is only reached when AbsMin is
                ' itself zero or negative.
                If value < AbsMin Then
                    m_dblXMin = AbsMin
                ElseIf value < XMax AndAlso value > 0.0 Then
                    ' Example: 0.05 with XMax 1000 gives Log10 ≈ −1.30, Floor −2, so XMin becomes
                    ' 0.01. A value at or above XMax that also passes the AbsMin test is not
                    ' stored.
                    m_dblXMin = 10 ^ (System.Math.Floor(System.Math.Log10(value)))
                ElseIf value <= 0.0 Then
                    m_dblXMin = 0.0
                End If
                UpdatePlot()
                InvokeMessageAppended("Chart Scaling change.")
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Chart Scaling"), _
    System.ComponentModel.Description("Current Max X value of the chart."), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.DefaultValue(1000.0)> Public Property XMax() As Double
        Get
            Return m_dblXMax
        End Get
        Set(ByVal value As Double)
            If m_dblXMax <> value Then
                ' Values above AbsMax are clamped to AbsMax exactly, not rounded. Otherwise a
                ' value above XMin rounds up; for example, 450 gives Ceiling(2.65) = 3, so XMax
                ' becomes 1000.
                If value > AbsMax Then
                    m_dblXMax = AbsMax
                ElseIf value > XMin AndAlso value > 0.0 Then
                    m_dblXMax = 10 ^ (System.Math.Ceiling(System.Math.Log10(value)))
                ElseIf value <= 0.0 Then
                    m_dblXMax = 0.0
                End If
                ' Redraws and reports even when a value at or below XMin left XMax unchanged.
                UpdatePlot()
                InvokeMessageAppended("Chart Scaling change.")
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Axis Scaling")> _
    Public Property IsPointBlastType() As Boolean
        Get
            Return m_blnIsPointBlastType
        End Get
        Set(ByVal value As Boolean)
            ' Nothing happens when the value is unchanged. When it changes, the axis titles are
            ' always updated, but the plot is redrawn only when CanBeReflected is True.
            If Not m_blnIsPointBlastType = value Then

                m_blnIsPointBlastType = value

                DisplayCorrectAxisUnitTitles()
                If CanBeReflected Then UpdatePlot()
                InvokeMessageAppended("Chart Axis Scaling change.")

            End If
        End Set
    End Property

    <System.ComponentModel.Category("Axis Scaling"), _
    System.ComponentModel.Description("True - Weight Scaled, False - Charge Energy. (Scaled Distance)"), _
    System.ComponentModel.DefaultValue(True)> Public Property IsWeightScaled() As Boolean
        Get
            Return m_blnIsWeightScaled
        End Get
        Set(ByVal value As Boolean)
            ' Changing the scaling basis changes which converter CurrentSDConverter returns, so
            ' the titles and the plot are refreshed at once.
            If Not m_blnIsWeightScaled = value Then
                m_blnIsWeightScaled = value
                DisplayCorrectAxisUnitTitles()
                UpdatePlot()
                InvokeMessageAppended("Chart Axis Scaling change.")
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("True - PPV, False - Stress/Pressure (Y-Axis)"), _
    System.ComponentModel.Category("Axis Scaling")> Public Property IsPPVShown() As Boolean
        Get
            Return m_blnIsPPVShown
        End Get
        Set(ByVal value As Boolean)
            ' There is no equality check here, so assigning the same value again still rebuilds
            ' the titles, redraws and posts the message.
            m_blnIsPPVShown = value
            DisplayCorrectAxisUnitTitles()
            UpdatePlot()
            InvokeMessageAppended("Y-Axis units Changed.")
        End Set
    End Property

#Region " Converters "
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CurrentYAxisConverter() As UnitConverter
        Get
            ' Chooses the velocity converter for PPV and the pressure converter otherwise; either
            ' one still depends on DisplayBaseUnits when this property is read.
            If IsPPVShown Then
                Return CurrentVelocityConverter
            Else
                Return CurrentPressureConverter
            End If
        End Get
    End Property


    ''' <summary>
    ''' Callers should read this property again after DisplayBaseUnits changes rather than keep the
    ''' returned instance, because the two settings use different cached objects.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CurrentVelocityConverter() As UnitConverter
        Get
            If DisplayBaseUnits Then
                If m_converterVelocity Is Nothing Then
                    ' Both velocity converters take mPerSec as their first unit; base display
                    ' pairs it with mPerSec again, and the other setting pairs it with mmPerSec.
                    m_converterVelocity = New VelocityConverter(Velocity.Unit.mPerSec, Velocity.Unit.mPerSec)
                End If
                Return m_converterVelocity
            Else
                If m_converterVelocityGrouped Is Nothing Then
                    m_converterVelocityGrouped = New VelocityConverter(Velocity.Unit.mPerSec, Velocity.Unit.mmPerSec)
                End If
                Return m_converterVelocityGrouped
            End If
        End Get
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CurrentPressureConverter() As PressureConverter
        Get
            ' Base units return the MilliPaMega converter; otherwise the PsiMega converter is
            ' returned.
            If DisplayBaseUnits Then
                If m_converterPressure Is Nothing Then
                    m_converterPressure = New PressureConverter(Pressure.unit.MilliPaKilo, Pressure.unit.MilliPaMega)
                End If
                Return m_converterPressure
            Else
                If m_converterPressureB Is Nothing Then
                    m_converterPressureB = New PressureConverter(Pressure.unit.MilliPaKilo, Pressure.unit.PsiMega)
                End If
                Return m_converterPressureB
            End If
        End Get
    End Property

    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property MegaPaToPsiConverter() As UnitConverter
        Get
            ' Unlike the other converters, this one is not cached: each read builds a new
            ' PressureConverter.
            Return New PressureConverter(Pressure.unit.MilliPaMega, Pressure.unit.PsiMega)
        End Get
    End Property


    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CurrentSDConverter() As UnitConverter
        Get
            ' The two flags pick one of four converter families: point blast uses the cylindrical
            ' types, otherwise the spherical types are used; weight scaling uses the
            ' per-cube-root-kg units, otherwise the per-cube-root-J (energy) units are used. Each
            ' family is then split on DisplayBaseUnits.
            If IsPointBlastType AndAlso IsWeightScaled Then
                If DisplayBaseUnits Then
                    If m_converterCylindricalSD Is Nothing Then
                        ' Base display passes the same unit on both sides; the grouped variant
                        ' below differs only in its second unit, mm instead of m.
                        m_converterCylindricalSD = New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.mPerCubicRootKg, CylindricalScaledDistance.unit.mPerCubicRootKg)
                    End If
                    Return m_converterCylindricalSD
                Else
                    If m_converterCylindricalSDGrouped Is Nothing Then
                        m_converterCylindricalSDGrouped = New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.mPerCubicRootKg, CylindricalScaledDistance.unit.mmPerCubicRootKg)
                    End If
                    Return m_converterCylindricalSDGrouped
                End If
            ElseIf IsPointBlastType AndAlso Not IsWeightScaled Then
                If DisplayBaseUnits Then
                    If m_converterCylindricalSDE Is Nothing Then
                        m_converterCylindricalSDE = New CylindricalScaledDistanceByEnergyConverter(CylindricalScaledDistanceByEnergy.unit.mPerCubicRootJ, CylindricalScaledDistanceByEnergy.unit.mPerCubicRootJ)
                    End If
                    Return m_converterCylindricalSDE
                Else
                    If m_converterCylindricalSDEGrouped Is Nothing Then
                        m_converterCylindricalSDEGrouped = New CylindricalScaledDistanceByEnergyConverter(CylindricalScaledDistanceByEnergy.unit.mPerCubicRootJ, CylindricalScaledDistanceByEnergy.unit.mmPerCubicRootJ)
                    End If
                    Return m_converterCylindricalSDEGrouped
                End If
            ElseIf Not IsPointBlastType AndAlso IsWeightScaled Then
                If DisplayBaseUnits Then
                    If m_converterSphericalSD Is Nothing Then
                        m_converterSphericalSD = New SphericalScaledDistanceConverter(SphericalScaledDistance.unit.mPerCubicRootKg, SphericalScaledDistance.unit.mPerCubicRootKg)
                    End If
                    Return m_converterSphericalSD
                Else
                    If m_converterSphericalSDGrouped Is Nothing Then
                        m_converterSphericalSDGrouped = New SphericalScaledDistanceConverter(SphericalScaledDistance.unit.mPerCubicRootKg, SphericalScaledDistance.unit.mmPerCubicRootKg)
                    End If
                    Return m_converterSphericalSDGrouped
                End If
            ElseIf Not IsPointBlastType AndAlso Not IsWeightScaled Then
                If DisplayBaseUnits Then
                    If m_converterSphericalSDE Is Nothing Then
                        m_converterSphericalSDE = New SphericalScaledDistanceByEnergyConverter(SphericalScaledDistanceByEnergy.unit.mPerCubicRootJ, SphericalScaledDistanceByEnergy.unit.mPerCubicRootJ)
                    End If
                    Return m_converterSphericalSDE
                Else
                    If m_converterSphericalSDEGrouped Is Nothing Then
                        m_converterSphericalSDEGrouped = New SphericalScaledDistanceByEnergyConverter(SphericalScaledDistanceByEnergy.unit.mPerCubicRootJ, SphericalScaledDistanceByEnergy.unit.mmPerCubicRootJ)
                    End If
                    Return m_converterSphericalSDEGrouped
                End If
            End If
            Return Nothing
        End Get
    End Property
#End Region

#End Region
#End Region


End Class
