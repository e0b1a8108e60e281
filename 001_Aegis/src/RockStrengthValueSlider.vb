' Keeps a bindable SelectedValue in step with a gauge pointer and raises PropertyChanged when it
' changes. Moving the pointer runs the slider handler, which writes the pointer value into
' SelectedValue. A consumer setting SelectedValue moves the pointer instead. Both directions
' compare within 0.00001, which stops the two updates from feeding each other.
Imports System.ComponentModel
Imports DevComponents.Instrumentation
Imports UUBase.Extensions

Public Class RockStrengthValueSlider
    Implements INotifyPropertyChanged
    Public Const PI_SELECTED_VALUE As String = "SelectedValue"


    ''' <summary>
    ''' The setter's call back to SelectValueFromSliderGauge finds the pointer already at this value
    ''' and leaves it alone, so no second change is raised.
    ''' </summary>
    Private Sub DotScaleControl1_SliderChanged(sender As Object, e As EventArgs)
        Me.SelectedValue = GaugeControl1.LinearScales("gaugeLinearScale1").Pointers("gaugePointer1").Value
    End Sub

    Private Sub SelectValueFromSliderGauge(value As Double)
        ' For example, a pointer at 3.000004 and a value of 3.0 count as equal, so the pointer is
        ' not moved.
        If Not GaugeControl1.LinearScales("gaugeLinearScale1").Pointers("gaugePointer1").Value.EffectivelyEquals(value, 0.00001) Then
            GaugeControl1.LinearScales("gaugeLinearScale1").Pointers("gaugePointer1").Value = value
        End If

    End Sub

    Dim _SelectedValue As Double
    ''' <remarks>
    ''' set by the control's consumer, indirectly via the underlyingview model's binding.
    ''' </remarks>
    Public Property SelectedValue As Double
        Get
            Return _SelectedValue
        End Get
        Set(value As Double)
            ' Setting 2.000001 over 2.0 is ignored: the value is not stored, the pointer does not
            ' move and no event is raised.
            If Not _SelectedValue.EffectivelyEquals(value, 0.00001) Then
                _SelectedValue = value
                SelectValueFromSliderGauge(_SelectedValue)
                OnPropertyChanged(PI_SELECTED_VALUE)
            End If
        End Set
    End Property

#Region "INotifyPropertyChanged"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub
#End Region


End Class
