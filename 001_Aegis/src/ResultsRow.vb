' Represents one results row holding a statistic label, a range and value as text, a numeric gauge
' value and a pass/fail/warn status. Every setter ignores a value equal to the current one.
' Otherwise it stores the value and raises PropertyChanged with the property's name, the same text
' its PI_ constant holds, so listeners hear only about real changes.
Imports System.ComponentModel
Imports CalteNor

Public Class ResultsRow
  Implements INotifyPropertyChanged

#Region "INotifyPropertyChanged"
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  Public Sub OnPropertyChanged(ByVal str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
  End Sub
#End Region

  Private _Statistic As String
  Public Const PI_STATISTIC As String = "Statistic"
  Public Property Statistic() As String
    Get
      Return _Statistic
    End Get
    Set(ByVal value As String)
      ' The shared String.Equals is ordinal and Nothing-safe, so replacing Nothing with an empty
      ' string still counts as a change and raises the event.
      If String.Equals(_Statistic, value) Then Exit Property
      _Statistic = value
      OnPropertyChanged("Statistic")
    End Set
  End Property

  Private _Range As String
  Public Const PI_RANGE As String = "Range"
  Public Property Range() As String
    Get
      Return _Range
    End Get
    Set(ByVal value As String)
      If String.Equals(_Range, value) Then Exit Property
      _Range = value
      OnPropertyChanged("Range")
    End Set
  End Property

  Private _Value As String
  Public Const PI_VALUE As String = "Value"
  Public Property Value() As String
    Get
      Return _Value
    End Get
    Set(ByVal value As String)
      If String.Equals(_Value, value) Then Exit Property
      _Value = value
      OnPropertyChanged("Value")
    End Set
  End Property

  Private _GaugeValue As Double
  Public Const PI_GAUGE_VALUE As String = "GaugeValue"
  Public Property GaugeValue() As Double
    Get
      Return _GaugeValue
    End Get
    Set(ByVal value As Double)
      ' This is a plain = comparison. NaN never equals itself, so assigning NaN again raises
      ' PropertyChanged each time, while 0.0 and -0.0 count as equal and are skipped.
      If value = _GaugeValue Then Exit Property
      _GaugeValue = value
      OnPropertyChanged("GaugeValue")
    End Set
  End Property

  Private _Pass As AwesomeGridEnumerations.PassFailWarnEnum
  Public Const PI_PASS As String = "Pass"
  Public Property Pass() As AwesomeGridEnumerations.PassFailWarnEnum
    Get
      Return _Pass
    End Get
    Set(ByVal value As AwesomeGridEnumerations.PassFailWarnEnum)
      ' Compares the enum's underlying values, so setting the same status twice raises nothing.
      If _Pass = value Then Exit Property
      _Pass = value
      OnPropertyChanged("Pass")
    End Set
  End Property
End Class
