Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Partial Public Class BasicColumnDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    ''' <summary>A visible column with no identifier or display name.</summary>
    Public Sub New()
        Me.New("", "")
    End Sub

    ''' <summary>A visible column named by its identifier and display name.</summary>
    Public Sub New(identifier As String, displayName As String)
        _identifier = identifier
        _displayName = displayName
        _visible = True
    End Sub

    ''' <summary>
    ''' Occurs when a property value changes.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

    Private _visible As Boolean
    Public Const PI_VISIBLE As String = "Visible"

    Protected _identifier As String
    Public Const PI_IDENTIFIER As String = "Identifier"

    Protected _displayName As String
    ''' <summary>
    ''' Raises the PropertyChanged event.
    ''' </summary>
    ''' <param name="propertyName">Name of the property.</param>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            ' An unchanged value raises no event, so bound views are not refreshed needlessly.
            If _visible = Value Then Return
            _visible = Value
            OnPropertyChanged(PI_VISIBLE)
        End Set
    End Property

    Public Property Identifier As String
        Get
            Return _identifier
        End Get
        Private Set(ByVal value As String)
            ' String.Equals compares ordinally, so Nothing and an empty string count as different
            ' and raise the event.
            If String.Equals(_identifier, value) Then Return
            _identifier = value
            OnPropertyChanged(PI_IDENTIFIER)
        End Set
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return _displayName
        End Get
    End Property

    Public Overridable Function Clone() As BasicColumnDisplaySettings
        ' The copy takes its state through Load, plus the display name, which Load does not copy.
        Dim ret As New BasicColumnDisplaySettings("", "")
        ret.Load(Me)
        ret._displayName = _displayName
        Return ret
    End Function
    Public Overridable Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function
    Public Overridable Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
        ' A source of any other type leaves this object unchanged, and only visibility and
        ' identifier are copied.
        Dim objSource As BasicColumnDisplaySettings = TryCast(item, BasicColumnDisplaySettings)
        If objSource IsNot Nothing Then
            ' Assigning through the properties raises PropertyChanged for each value that actually
            ' differs.
            Me.Visible = objSource._visible
            Me.Identifier = objSource._identifier
        End If
    End Sub

End Class
