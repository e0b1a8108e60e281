''' <summary>
''' Holds the settings for a scale overlay: a Show flag, a font, and integer offsets from the bottom
''' and right. Each setter raises PropertyChanged with its PI_ name only when the value differs. The
''' font is created lazily as Arial 10 on first read. Clone and Load go through the property
''' getters, so they also create the default font on the source if needed. Clone and Load assign the
''' same Font object rather than a new one, so the source and the copy share it. Load ignores
''' objects that are not ScaleOverlaySettings.
''' </summary>
Public Class ScaleOverlaySettings
    Implements System.ComponentModel.INotifyPropertyChanged, UUBase.Common.Core.Interfaces.IBindableObject

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    Private _Show As Boolean
    Public Const PI_SHOW As String = "Show"
    Public Property Show As Boolean
        Get
            Return _Show
        End Get
        Set(ByVal value As Boolean)
            If Object.Equals(value, _Show) Then Return
            _Show = value
            OnPropertyChanged(PI_SHOW)
        End Set
    End Property

    Private _Font As System.Drawing.Font
    Public Const PI_FONT As String = "Font"
    Public Property Font As System.Drawing.Font
        Get
            If _Font Is Nothing Then
                _Font = New Drawing.Font("Arial", 10.0F)
            End If
            Return _Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            If Object.Equals(value, _Font) Then Return
            _Font = value
            OnPropertyChanged(PI_FONT)
        End Set
    End Property

    Private _OffsetFromBottom As Integer
    Public Const PI_OFFSET_FROM_BOTTOM As String = "OffsetFromBottom"
    Public Property OffsetFromBottom As Integer
        Get
            Return _OffsetFromBottom
        End Get
        Set(ByVal value As Integer)
            If _OffsetFromBottom = value Then Return
            _OffsetFromBottom = value
            OnPropertyChanged(PI_OFFSET_FROM_BOTTOM)
        End Set
    End Property

    Private _OffsetFromRight As Integer
    Public Const PI_OFFSET_FROM_RIGHT As String = "OffsetFromRight"
    Public Property OffsetFromRight As Integer
        Get
            Return _OffsetFromRight
        End Get
        Set(ByVal value As Integer)
            If _OffsetFromRight <> value Then
                _OffsetFromRight = value
                OnPropertyChanged(PI_OFFSET_FROM_RIGHT)
            End If
        End Set
    End Property

    Public Function Clone() As ScaleOverlaySettings
        Return New ScaleOverlaySettings With {
            .Font = Me.Font,
            .OffsetFromBottom = Me.OffsetFromBottom,
            .OffsetFromRight = Me.OffsetFromRight,
            .Show = Me.Show
        }
    End Function

    Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        Dim other_obj As ScaleOverlaySettings = TryCast(item, ScaleOverlaySettings)
        If other_obj IsNot Nothing Then
            Me.Show = other_obj.Show
            Me.Font = other_obj.Font
            Me.OffsetFromBottom = other_obj.OffsetFromBottom
            Me.OffsetFromRight = other_obj.OffsetFromRight
        End If
    End Sub
End Class
