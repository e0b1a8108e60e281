' Holds the display settings for a double-log attenuation chart: two fit-line styles, point
' colours, unit, grid, legend, Y-axis and number-format switches. Equals compares all nine
' settings and Clone builds a new options object from them, so a copy can be edited and then
' compared with the original. ApplyOptionsToChart pushes every setting onto a
' DoubleLogChartControl.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities

Public Class AttenuationChartOptions
  Implements INotifyPropertyChanged

#Region "INotifyPropertyChanged"
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  Public Sub OnPropertyChanged(ByVal str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
  End Sub
#End Region

  Public Property AttenuationLineStyle As LineStyle2
  Public Property AttenuationOverlayLineStyle As LineStyle2
  Public Property DataPointColor As Color
  Public Property DataPointExcludedColor As Color
  Public Property DisplayMetricUnits As Boolean
  Public Property ShowMinorGridLines As Boolean
  Public Property ShowLegend As Boolean
  
  
  ''' <summary>
  ''' Each member is tagged with a resource key for its display text, which the type converter on
  ''' the enum resolves.
  ''' </summary>
  <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
  Public Enum YAxisType
    <LocalizableDescription("str_Stress")>
    [Stress]
    <LocalizableDescription("str_Peak_Particle_Velocity")>
    [PPV]
  End Enum
  Public Property YAxisUnits As YAxisType
  Public Property isAxisNumberFormatNormal As Boolean

  ''' <summary>
  ''' Compares all nine settings one by one and stops at the first difference. Nothing is never
  ''' equal, and the same instance short-circuits to True.
  ''' </summary>
  Public Overloads Function Equals(ByVal other As AttenuationChartOptions) As Boolean
    If other Is Nothing Then
      Return False
    End If
    If ReferenceEquals(Me, other) Then
      Return True
    End If
    ' The two-argument Equals here resolves to the shared Object.Equals. It treats two Nothing
    ' line styles as equal and otherwise defers to the line style's own Equals. The boxed colours
    ' below are compared the same way.
    If Not Equals(AttenuationLineStyle, other.AttenuationLineStyle) Then
      Return False
    End If
    If Not Equals(AttenuationOverlayLineStyle, other.AttenuationOverlayLineStyle) Then
      Return False
    End If
    If Not Equals(DataPointColor, other.DataPointColor) Then
      Return False
    End If
    If Not Equals(DataPointExcludedColor, other.DataPointExcludedColor) Then
      Return False
    End If
    If DisplayMetricUnits <> other.DisplayMetricUnits Then
      Return False
    End If
    If ShowLegend <> other.ShowLegend Then
      Return False
    End If
    If ShowMinorGridLines <> other.ShowMinorGridLines Then
      Return False
    End If
    If YAxisUnits <> other.YAxisUnits Then
      Return False
    End If
    If isAxisNumberFormatNormal <> other.isAxisNumberFormatNormal Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Requires the exact runtime type, so an instance of a derived class never equals a base
  ''' instance. It then hands off to the typed overload above.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If ReferenceEquals(Me, obj) Then
      Return True
    End If
    If obj Is Nothing Then
      Return False
    End If
    If obj.GetType IsNot Me.GetType() Then
      Return False
    End If
    Return Equals(TryCast(obj, AttenuationChartOptions))
  End Function

  Public Overrides Function GetHashCode() As Integer
    Return HashCodes.CreateHashCode()
  End Function

  ''' <summary>
  ''' Both line styles must be set, since Clone is called on each. Colours, flags and the enum are
  ''' value types and copy directly.
  ''' </summary>
  Public Function Clone() As AttenuationChartOptions
    Return New AttenuationChartOptions() With {.AttenuationLineStyle = AttenuationLineStyle.Clone(), .AttenuationOverlayLineStyle = AttenuationOverlayLineStyle.Clone(), .DataPointColor = DataPointColor, .DataPointExcludedColor = DataPointExcludedColor, .DisplayMetricUnits = DisplayMetricUnits, .ShowMinorGridLines = ShowMinorGridLines, .ShowLegend = ShowLegend, .YAxisUnits = YAxisUnits, .isAxisNumberFormatNormal = isAxisNumberFormatNormal}
  End Function

  ''' <summary>
  ''' Maps each setting onto the chart property of matching meaning. The chart gets clones of the
  ''' line styles rather than this object's own instances.
  ''' </summary>
  Public Sub ApplyOptionsToChart(ByVal attenuation_chart As DoubleLogChartControl)
    attenuation_chart.LineStyleFitSeries = AttenuationLineStyle.Clone()
    attenuation_chart.LineStyleAltFitSeries = AttenuationOverlayLineStyle.Clone()
    attenuation_chart.DataPointColor = DataPointColor
    attenuation_chart.ExcludedDataPointColor = DataPointExcludedColor
    attenuation_chart.DisplayBaseUnits = DisplayMetricUnits
    attenuation_chart.ShowMinorGridlines = ShowMinorGridLines
    attenuation_chart.ShowLegend1 = ShowLegend
    ' The chart only takes a PPV flag: PPV gives True, and Stress, the other member, gives False.
    attenuation_chart.IsPPVShown = (YAxisUnits = YAxisType.PPV)
    attenuation_chart.UseAxisCommaFormatting = isAxisNumberFormatNormal
  End Sub

End Class
