' Holds the display options for one overlay point: whether it is shown, the length of its cross
' lines and their line style. Each setter raises PropertyChanged with the matching PI_ constant
' only when the value really changes, so bound views refresh only on real edits. Equals and Load
' cover the same three properties, and Clone is built on Load. A new property therefore has to be
' added to each of them before it is compared and copied.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Public Class PointOverlayDisplaySettings
    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements IBindableObject.PropertyChanged

    Public Sub OnPropertyChanged(propertyStr As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyStr))
    End Sub

    Private _Visible As Boolean
    ''' <summary>
    ''' The PI_ constants are the names passed to PropertyChanged, so listeners can match against
    ''' them instead of literal strings.
    ''' </summary>
    Public Const PI_VISIBLE As String = "Visible"
    Public Property Visible As Boolean
        Get
            Return _Visible
        End Get
        Set(value As Boolean)
            If value <> _Visible Then
                _Visible = value
                OnPropertyChanged(PI_VISIBLE)
            End If
        End Set
    End Property

    Private _CrossLineLength As Double
    Public Const PI_CROSS_LINE_LENGTH As String = "CrossLineLength"
    Public Property CrossLineLength As Double
        Get
            Return _CrossLineLength
        End Get
        Set(value As Double)
            ' A change smaller than 0.00001 is ignored and raises no event. For example, with 2.0
            ' stored, setting 2.000005 (a difference of 0.000005) keeps 2.0 and notifies nothing,
            ' while setting 2.0001 is stored and notified.
            If Math.Abs(value - _CrossLineLength) < 0.00001 Then Return

            _CrossLineLength = value
            OnPropertyChanged(PI_CROSS_LINE_LENGTH)
        End Set
    End Property

    Private _CrossLineStyle As LineStyle2
    Public Const PI_CROSS_LINE_STYLE As String = "CrossLineStyle"
    Public Property CrossLineStyle As LineStyle2
        Get
            Return _CrossLineStyle
        End Get
        Set(value As LineStyle2)
            ' The shared Object.Equals handles Nothing on either side and then defers to
            ' LineStyle2's own Equals.
            If Equals(value, _CrossLineStyle) Then Return

            _CrossLineStyle = value
            OnPropertyChanged(PI_CROSS_LINE_STYLE)
        End Set
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        ' Requires the exact runtime type, so a derived-class instance never equals this one.
        If obj Is Nothing OrElse Not obj.GetType() Is Me.GetType() Then
            Return False
        End If

        Dim settings As PointOverlayDisplaySettings = CType(obj, PointOverlayDisplaySettings)
        If Me.Visible <> settings.Visible Then Return False
        If Not Equals(Me.CrossLineStyle, settings.CrossLineStyle) Then Return False
        ' The test is strictly greater than, so lengths that differ by exactly 0.00001 still count
        ' as equal, although the setter would store such a change.
        If Math.Abs(Me.CrossLineLength - settings.CrossLineLength) > 0.00001 Then Return False
        Return True
    End Function

    '''<inheritdoc/>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        Dim displaySettings = TryCast(settings, PointOverlayDisplaySettings)

        If displaySettings Is Nothing Then Return

        ' Goes through the property setter, so PropertyChanged is raised only if the incoming
        ' value differs.
        Me.Visible = displaySettings.Visible

        ' The style is loaded into the existing LineStyle2 instance rather than replaced, so the
        ' CrossLineStyle setter and its notification are not involved.
        Me.CrossLineStyle.Load(displaySettings.CrossLineStyle)

        Me.CrossLineLength = displaySettings.CrossLineLength

    End Sub

    '''<inheritdoc/>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    '''<inheritdoc/>
    Public Function Clone() As PointOverlayDisplaySettings
        Dim o As New PointOverlayDisplaySettings()
        ' Load copies all three properties onto the new default instance.
        o.Load(Me)

        Return o
    End Function

End Class
