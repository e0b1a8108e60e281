' Tracks whether the polygon style would draw nothing, meaning fill is off and the outline is
' transparent. On a property change it recomputes that flag and raises WarningDisplayChanged only
' when the flag flips.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.ComponentModel
Imports calmeZo.Utilities.Colors
Imports UUBase.Common.ObjectStyles

Public Class PolygonEditorPanelViewModel
    Public Event WarningDisplayChanged()
    Public ReadOnly Property PolygonStyle As PolygonStyle

    Public ReadOnly Property IsWarningDisplayed As Boolean
        Get
            Return _isWarningDisplayed
        End Get
    End Property

    Private Sub PolygonEditorPanelViewModel_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If UpdateWarningDisplay() Then
            RaiseEvent WarningDisplayChanged()
        End If
    End Sub

    Private Function UpdateWarningDisplay() As Boolean
        Dim isNoFill As Boolean = PolygonStyle.Fill.isFilled = False AndAlso ColorUtilities.Equals(PolygonStyle.OutlineColor, Color.Transparent)
        ' True only on a transition: if the stored flag is False and the style is now no-fill,
        ' this returns True; a repeat check returns False, so listeners are not notified twice.
        Dim result As Boolean = _isWarningDisplayed <> isNoFill
        _isWarningDisplayed = isNoFill
        Return result
    End Function

    Private _isWarningDisplayed As Boolean
End Class
