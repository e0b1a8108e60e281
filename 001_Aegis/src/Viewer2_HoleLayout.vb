' Declares the interaction and selection modes and the 3D click handler signature for
' HoleLayoutControl, and supplies two property reflectors that show a bound numeric property as
' converter-formatted text. The angle reflector accepts Double values and the axis reflector
' accepts Integer values. Both read the value through the base getBoundProperty, hand it to their
' converter, and return the converter's result as the displayed object. With no bound instance
' they show an empty string, and a value of any other type raises an exception.
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports UU.Aegis.UtilityEntities
Imports UU.Scripting
Imports DevExpress.Utils.CommonDialogs.Internal

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

#Region "2D-3D Mode"



    ''' <summary>
    ''' Names the drag operation in progress, with None meaning no drag is active.
    ''' </summary>
    Public Enum ActionType
        None
        DraggingHoleEnd
        DraggingHolePivot
        DraggingHoleMiddle
        DraggingChargeCollar
        DraggingChargeToe
        DraggingPrimer
        DraggingView
        DraggingSlotDeckCollar
        DraggingSlotDeckToe
        DraggingSlotCollar
        DraggingSlotToe
        DraggingDrillRange
        DraggingDrillRangeControlPoint
        DraggingDrillDirection
        DraggingLeftReferenceLineOffset
        DraggingRightReferenceLineOffset
        DraggingLeftSweepAngle
        DraggingRightSweepAngle

    End Enum


#End Region

    ''' <summary>
    ''' Identifies which category of item a selection applies to, with None for no selection.
    ''' </summary>
    Public Enum SelectionType
        None
        Holes
        Charges
        Primers
    End Enum
    Public Delegate Sub MouseClicked3DEventHandler(sender As Object, e As HoleLayoutControl.MouseClicked3DEventArgs)
End Class
Public Class AnglePropertyReflector
    Inherits PropertyReflector

    Protected _axisConverter As UUBase.Converter.AngleTypeConverter

    Public Sub New(ByVal viewer As PropertyViewer, ByVal propertyName As String, ByVal description As String, ByVal converter As UUBase.Converter.AngleTypeConverter)
        MyBase.New(viewer, propertyName, description)
        _axisConverter = converter
    End Sub

    Protected Overrides Sub handleViewerPropertyChanged(s As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        MyBase.handleViewerPropertyChanged(s, e)
    End Sub

    ''' <summary>
    ''' There are three outcomes: no instance gives an empty string; a Double gives the converter
    ''' text, or the invalid-resource string when no converter was supplied; anything else throws.
    ''' </summary>
    Protected Overrides Function getBoundProperty() As Object
        Dim value As Object

        If Me.Instance Is Nothing Then
            value = String.Empty

        ElseIf MyBase.getBoundProperty.GetType.IsAssignableFrom(GetType(Double)) Then
            Dim str As String = My.Resources.UI_Strings.str_Invalid

            If _axisConverter IsNot Nothing Then
                str = _axisConverter.ConvertFrom(Nothing, Nothing, MyBase.getBoundProperty)
            End If

            value = str

        Else
            Throw New Exception(String.Format(My.Resources.UI_Strings.str_ProEx_PropReflector_Invalid_Bind, _propertyName, Me.Instance.GetType.Name))

        End If

        Return value

    End Function

End Class

Public Class AxisPropertyReflector
    Inherits PropertyReflector

    Protected _axisConverter As UUBase.Converter.AxisTypeConverter

    Public Sub New(ByVal viewer As PropertyViewer, ByVal propertyName As String, ByVal description As String, ByVal converter As UUBase.Converter.AxisTypeConverter)
        MyBase.New(viewer, propertyName, description)
        _axisConverter = converter
    End Sub

    Protected Overrides Sub handleViewerPropertyChanged(s As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        MyBase.handleViewerPropertyChanged(s, e)
    End Sub

    ''' <summary>
    ''' This has the same three outcomes as the angle reflector, but only Integer values pass, so a
    ''' bound Double throws.
    ''' </summary>
    Protected Overrides Function getBoundProperty() As Object
        Dim value As Object

        If Me.Instance Is Nothing Then
            value = String.Empty

        ElseIf MyBase.getBoundProperty.GetType.IsAssignableFrom(GetType(Integer)) Then
            Dim str As String = My.Resources.UI_Strings.str_Invalid

            If _axisConverter IsNot Nothing Then
                str = _axisConverter.ConvertFrom(Nothing, Nothing, MyBase.getBoundProperty)
            End If

            value = str


        Else
            Throw New Exception(String.Format(My.Resources.UI_Strings.str_ProEx_PropReflector_Invalid_Bind, _propertyName, Me.Instance.GetType.Name))

        End If
        Return value

    End Function

End Class
