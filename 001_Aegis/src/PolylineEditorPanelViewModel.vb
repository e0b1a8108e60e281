' Tracks whether the polyline style would be invisible, meaning its colour is transparent or its
' thickness is below 0.001. On a property change it recomputes that flag and raises
' WarningDisplayChanged only when the flag flips.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel
Imports calmeZo.Utilities.Colors
Imports UUBase.Common.ObjectStyles

Public Class PolylineEditorPanelViewModel
    Public Event WarningDisplayChanged()
    Public ReadOnly Property PolylineStyle As LineStyle2

    Public ReadOnly Property IsWarningDisplayed As Boolean
        Get
            Return _isWarningDisplayed
        End Get
    End Property

    Private Sub PolylineEditorPanelViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If UpdateWarningDisplay() Then
            RaiseEvent WarningDisplayChanged()
        End If
    End Sub

    Private Function UpdateWarningDisplay() As Boolean
        ' A thickness of 0.0005 counts as invisible even with an opaque colour, but 0.001 itself
        ' does not, because the test is strictly less than.
        Dim isInvisible As Boolean = ColorUtilities.Equals(PolylineStyle.Color, Color.Transparent) OrElse PolylineStyle.Thickness < 0.001
        Dim result As Boolean = _isWarningDisplayed <> isInvisible
        _isWarningDisplayed = isInvisible
        Return result
    End Function

    Private _isWarningDisplayed As Boolean
End Class
