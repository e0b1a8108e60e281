' Holds two on/off display flags, one for backsight points and one for their prediction lines.
' Whenever a flag actually changes, it raises PropertyChanged, named by the matching PI_ constant,
' so bound controls stay in step. Clone, Load and DefaultValue copy, overwrite and create
' instances through the property setters, so Load raises events only for flags whose value
' differs.
Option Strict On

Public Class RingViewBacksightPointSettings
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements UUBase.Common.Core.Interfaces.IBindableObject

    Public Sub New()
    End Sub

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Const PI_DISPLAY_BACKSIGHT_POINTS As String = "DisplayBacksightPoints"
    Dim _displaybacksightpoints As Boolean
    Public Property DisplayBacksightPoints As Boolean
        Get
            Return _displaybacksightpoints
        End Get
        Set(value As Boolean)
            ' Assigning the value a flag already has returns here, so no event is raised for it.
            If _displaybacksightpoints = value Then Exit Property
            _displaybacksightpoints = value
            OnPropertyChanged(PI_DISPLAY_BACKSIGHT_POINTS)
        End Set
    End Property

    ''' <summary>
    ''' Data binding finds the property by this string, so it must stay identical to the property
    ''' name, spelling included.
    ''' </summary>
    Public Const PI_DISPLAY_BACKSIGHT_PREDICTION_LINES As String = "DisplayBacksightpPredictionLines"
    Dim _displaybacksightpredictionlines As Boolean
    Public Property DisplayBacksightpPredictionLines As Boolean
        Get
            Return _displaybacksightpredictionlines
        End Get
        Set(value As Boolean)
            If value = _displaybacksightpredictionlines Then Exit Property
            _displaybacksightpredictionlines = value
            OnPropertyChanged(PI_DISPLAY_BACKSIGHT_PREDICTION_LINES)
        End Set
    End Property

    Public Function Clone() As RingViewBacksightPointSettings
        Return New RingViewBacksightPointSettings With {
        .DisplayBacksightPoints = Me.DisplayBacksightPoints,
        .DisplayBacksightpPredictionLines = Me.DisplayBacksightpPredictionLines
        }
    End Function

    Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Clone()
    End Function

    Public Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        ' Nothing, and objects of any other type, are ignored, and both flags keep their current
        ' values.
        Dim ls = TryCast(item, RingViewBacksightPointSettings)
        If ls Is Nothing Then Exit Sub

        Me.DisplayBacksightPoints = ls.DisplayBacksightPoints
        Me.DisplayBacksightpPredictionLines = ls.DisplayBacksightpPredictionLines
    End Sub

    ''' <summary>
    ''' Both flags are off, which matches what New gives, since Boolean fields start as False.
    ''' </summary>
    Public Shared Function DefaultValue() As RingViewBacksightPointSettings
        Return New RingViewBacksightPointSettings With {
        .DisplayBacksightPoints = False,
        .DisplayBacksightpPredictionLines = False
        }
    End Function

End Class
