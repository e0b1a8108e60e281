' Supports change notification for the chart control and forwards the chart's mouse-leave event to
' a parameterless handler. It also declares the event data and delegate types used to report
' markers.
Imports UUBase.Common.Math.Units
Imports UUBase.Services
Imports UUBase.BLL
Imports calmeZo.Aegis.Base
Imports CalteNor
Imports UUBase.Common.Core
Imports Aegis.Common.Core
Imports UUBase.Common.Math.Tools

Partial Public Class DoubleLogChartControl
    Inherits UserControl
    Implements IBaseOrTargetUnit, ComponentModel.INotifyPropertyChanged, IDisplayDecimals

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Property listeners get this control as sender and match on the given name.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Drops sender and event data when passing control to Chart1_MouseLeave.
    ''' </summary>
    Private Sub Chart1_MouseLeaveHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Chart1.MouseLeave
        Chart1_MouseLeave()
    End Sub

    ''' <summary>
    ''' Holds the coordinates passed to MarkerExcludedEventHandler subscribers.
    ''' </summary>
    Public Class MarkerExcludedEventArgs
        Inherits EventArgs
        Public Property X As Double
        Public Property Y As Double
    End Class

    Public Delegate Sub MarkerAddedEventHandler(ByVal sender As Object, ByVal e As MarkerAddedEventArgs)
    Public Delegate Sub MarkerExcludedEventHandler(ByVal sender As Object, ByVal e As DoubleLogChartControl.MarkerExcludedEventArgs)
    Public Delegate Sub OriginalReflectionPointAddedEventHandler(ByVal sender As Object, ByVal e As MarkerAddedEventArgs)
    ''' <summary>
    ''' Handlers get neither a sender nor event data.
    ''' </summary>
    Public Delegate Sub TrialSDSetManuallyEventHandler()

End Class
