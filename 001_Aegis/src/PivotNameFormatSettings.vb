' Holds one name text format row: a text style, an X offset, a Y offset and a rotation. It reports
' edits through PropertyChanged so that a bound grid row stays current. The numeric setters go
' through SetProperty, which stores a value and raises the event only on a real change. Edits
' inside the current TextStyle object are forwarded by the WithEvents handler under the TextStyle
' name. Clone and Load copy values for IBindableObject, and Equals compares by value.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces

Public Class PivotNameFormatSettings
    Implements IBindableObject
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' These constants serve both as the grid's DataPropertyName values and as the PropertyChanged
    ''' names, so each must match its property name exactly.
    ''' </summary>
    Public Const PI_TEXT_STYLE As String = "TextStyle"
    Private WithEvents _textStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
    Public Const PI_X_OFFSET As String = "Xoffset"
    Private _xOffset As Single = 0
    Public Const PI_Y_OFFSET As String = "Yoffset"
    Private _yOffset As Single = 0
    Public Const PI_ROTATION As String = "Rotation"
    Private _rotation As Single = 0

    ''' <summary>
    ''' Edits made inside the style object are raised as a TextStyle change on this row, which lets
    ''' a bound style cell react.
    ''' </summary>
    Private Sub textstyle_changed(sender As Object, e As PropertyChangedEventArgs) Handles _textStyle.PropertyChanged
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PI_TEXT_STYLE))
    End Sub

    ''' <summary>
    ''' The returned Boolean is True only when the value changed. For example, setting Xoffset from
    ''' 0 to 0 raises nothing and returns False, while setting it from 0 to 2.5 stores 2.5, raises
    ''' "Xoffset" and returns True.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        Dim rt As Boolean
        If Object.Equals(storage, value) Then
            rt = False
        Else
            storage = value
            OnPropertyChanged(propertyName)
            rt = True
        End If
        Return rt
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Function Clone() As IBindableObject Implements IBindableObject.Clone
        ' The text style is copied through its own Clone, and the three Singles are copied by
        ' value. Setting the WithEvents field attaches the forwarding handler to the clone's
        ' style.
        Return New PivotNameFormatSettings With {._textStyle = Me._textStyle.Clone, ._xOffset = Me._xOffset, ._yOffset = Me._yOffset, ._rotation = Me._rotation}
    End Function

    ''' <summary>
    ''' Any item that is not a PivotNameFormatSettings is ignored without a change.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, PivotNameFormatSettings)
        If other Is Nothing Then Return
        ' The other style's values are loaded into the existing style object rather than replacing
        ' it, so the WithEvents subscription stays on the same instance.
        Me._textStyle.Load(other._textStyle)
        ' The offsets and rotation are written straight to the fields, bypassing SetProperty, so
        ' no PropertyChanged event is raised for them here.
        Me._xOffset = other._xOffset
        Me._yOffset = other._yOffset
        Me._rotation = other._rotation
    End Sub

    Public Property TextStyle As UUBase.Common.ObjectStyles.TextStyle
        Get
            Return Me._textStyle
        End Get
        Set(value As UUBase.Common.ObjectStyles.TextStyle)
            ' The WithEvents field forwards the current style's own edits as a TextStyle change on
            ' this row. It is assigned before the change is raised, not through SetProperty's ByRef.
            If Object.Equals(_textStyle, value) Then Return
            _textStyle = value
            OnPropertyChanged(PI_TEXT_STYLE)
        End Set
    End Property

    Public Property Xoffset As Single
        Get
            Return Me._xOffset
        End Get
        Set(value As Single)
            SetProperty(_xOffset, value, PI_X_OFFSET)
        End Set
    End Property

    Public Property Yoffset As Single
        Get
            Return Me._yOffset
        End Get
        Set(value As Single)
            SetProperty(_yOffset, value, PI_Y_OFFSET)
        End Set
    End Property

    Public Property Rotation As Single
        Get
            Return _rotation
        End Get
        Set(value As Single)
            SetProperty(_rotation, value, PI_ROTATION)
        End Set
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        ' A reference match returns True first. Otherwise two rows are equal when their text
        ' styles are equal by TextStyle.Equals and their X offset, Y offset and rotation are
        ' exactly equal as Singles.
        If MyBase.Equals(obj) Then Return True
        Dim CompSettings As PivotNameFormatSettings = TryCast(obj, PivotNameFormatSettings)
        If CompSettings Is Nothing Then Return False
        Return CompSettings.TextStyle.Equals(Me.TextStyle) AndAlso CompSettings.Xoffset = Me.Xoffset AndAlso CompSettings.Yoffset = Me.Yoffset AndAlso CompSettings.Rotation = Rotation
    End Function

End Class
