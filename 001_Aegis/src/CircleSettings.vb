' Holds a circle's radius, line style and enabled flag as a bindable object that reports each
' change through PropertyChanged. Setters raise the event only when the value differs, and changes
' inside the current line style are raised again with this object as sender. Load copies values
' from another CircleSettings, and Clone loads into a fresh default instance.
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles
Imports UUBase.Extensions

Partial Public Class CircleSettings
    Implements IBindableObject
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(property_str))
    End Sub
    Public Sub OnNestedPropertyChanged(ByVal sender As Object,
                                       ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The nested event args pass through unchanged, so listeners get the line style's own
        ' property name rather than PI_LINE_STYLE.
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    Public Sub New(ByVal radius As Double,
                   ByVal line_style As LineStyle2)
        Me.New(radius, line_style, True)
    End Sub
    Public Sub New(ByVal radius As Double,
                   ByVal line_style As LineStyle2,
                   ByVal enabled As Boolean)
        Me.Radius = radius
        Me.LineStyle = line_style
        Me.Enabled = enabled
    End Sub
    ''' <summary>An enabled circle of no radius yet, in a default line style.</summary>
    Public Sub New()
        Me.New(0, New LineStyle2, True)
    End Sub
    Public Property Radius As Double
        Get
            Return _Radius
        End Get
        Set(ByVal value As Double)
            If Equals(value, _Radius) Then Return
            _Radius = value
            OnPropertyChanged(NameOf(Radius))
        End Set
    End Property
    Public Const PI_RADIUS As String = NameOf(Radius)
    Private _Radius As Double
    Public Property LineStyle As LineStyle2
        Get
            Return _LineStyle
        End Get
        Set(ByVal value As LineStyle2)
            If Equals(value, _LineStyle) Then Return
            ' Unsubscribing from the old style before the swap stops a replaced style from still
            ' forwarding its changes here; a Nothing style leaves no subscription.
            If _LineStyle IsNot Nothing Then RemoveHandler _LineStyle.PropertyChanged, AddressOf OnNestedPropertyChanged
            _LineStyle = value
            If _LineStyle IsNot Nothing Then AddHandler _LineStyle.PropertyChanged, AddressOf OnNestedPropertyChanged
            OnPropertyChanged(NameOf(LineStyle))
        End Set
    End Property
    Public Const PI_LINE_STYLE As String = NameOf(LineStyle)
    Private _LineStyle As LineStyle2
    Public Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal value As Boolean)
            If value = _Enabled Then Return
            _Enabled = value
            OnPropertyChanged(NameOf(Enabled))
        End Set
    End Property
    Public Const PI_ENABLED As String = NameOf(Enabled)
    Private _Enabled As Boolean
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        ' Because runtime types must match exactly, an instance of a derived class never equals a
        ' CircleSettings, even with the same values.
        If obj Is Nothing OrElse (Not obj.GetType() Is Me.GetType()) Then
            Return False
        Else
            Dim settings = DirectCast(obj, CircleSettings)
            If Not Enabled = settings.Enabled Then Return False
            ' Radius goes through EffectivelyEquals with 0.00001, while the Radius setter compares
            ' exactly.
            If Not Radius.EffectivelyEquals(settings.Radius, 0.00001) Then Return False
            If Not Equals(LineStyle, settings.LineStyle) Then Return False
        End If
        Return True
    End Function

    Public Sub Load(ByVal settings As IBindableObject) Implements IBindableObject.Load
        Dim cast = TryCast(settings, CircleSettings)
        If cast Is Nothing Then Return
        Enabled = cast.Enabled
        Radius = cast.Radius
        ' The line style is loaded in place rather than replaced, so the existing handler stays
        ' attached; LineStyle must not be Nothing here.
        LineStyle.Load(cast.LineStyle)
    End Sub
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As CircleSettings
        ' The default constructor gives the copy its own new LineStyle2, so Load fills that object
        ' instead of sharing this one's.
        Dim copy = New CircleSettings()
        copy.Load(Me)
        Return copy
    End Function
End Class
