' Keeps a change-notifying copy of one settings object's fixed ring marker line length and syncs
' it both ways. Setting the property writes the value back to the settings and raises this class's
' event, while settings changes come in through the same setter.
Imports System.ComponentModel

Public Class RingMarkerLineDisplaySettingsSectionController
    Implements INotifyPropertyChanged

#Region ""

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#End Region

#Region "RingMarkerLineDisplaySettings"

    Public Const PI_FIXED_RING_MARKER_LENGTH As String = "FixedRingMarkerLength"

    Private DrawingSetting As RingMarkerLineDisplaySettings

    ''' <summary>Mirrors the settings' fixed marker line length, both ways.</summary>
    Public Sub New(settings As RingMarkerLineDisplaySettings)
        DrawingSetting = settings
        ' The backing field is set directly, so construction raises no event and writes nothing
        ' back.
        _FixedRingMarkerLength = settings.FixedRingMarkerLineLength
        AddHandler DrawingSetting.PropertyChanged, AddressOf DrawingSetting_PropertyChanged
    End Sub

    Private _FixedRingMarkerLength As Double
    '<summary>固定长度的圆环标识线长度[圆参数的截面高度一半]</summary>
    Public Property FixedRingMarkerLength As Double
        Get
            Return Me._FixedRingMarkerLength
        End Get
        Set(value As Double)
            ' Values within 0.000001 count as equal and change nothing, so if the settings echo
            ' the write-back, the handler's re-entry stops here instead of looping.
            If (UUBase.Common.Math.DoubleHelper.DoubleEquals(value, Me._FixedRingMarkerLength, 0.000001)) Then Return
            Me._FixedRingMarkerLength = value
            Me.DrawingSetting.FixedRingMarkerLineLength = Me._FixedRingMarkerLength
            Me.OnPropertyChanged(RingMarkerLineDisplaySettingsSectionController.PI_FIXED_RING_MARKER_LENGTH)
        End Set
    End Property

    Private Sub DrawingSetting_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only the line length is mirrored; other settings changes are ignored.
        If (e.PropertyName = NameOf(RingMarkerLineDisplaySettings.FixedRingMarkerLineLength)) Then
            Me.FixedRingMarkerLength = Me.DrawingSetting.FixedRingMarkerLineLength
        End If
    End Sub

#End Region
End Class
