' Groups two point-overlay settings objects, one for the collar centroid and one for the projected
' collar centroid, so they can be compared, copied and cloned as one unit. Both children are
' created with the object and never replaced. The constructor, Load and Clone all copy values into
' them through the children's own Load, so references handed out by the two properties stay valid.
' Equality defers to each child's Equals. Change notifications come from the children as their
' values change.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' Settings for overlay points
''' </summary>
Public Class OverlayPointsDisplaySettings
    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements IBindableObject.PropertyChanged

    Public Sub OnPropertyChanged(propertyStr As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyStr))
    End Sub

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Settings holding copies of the given centroid settings; a Nothing argument leaves that
    ''' centroid at its defaults.
    ''' </summary>
    Public Sub New(collarCentroid As PointOverlayDisplaySettings, projectedCollarCentroid As PointOverlayDisplaySettings)
        ' Copies values through Load instead of storing the argument, so the ReadOnly field keeps
        ' its own instance.
        If collarCentroid IsNot Nothing Then mCollarCentroid.Load(collarCentroid)
        If projectedCollarCentroid IsNot Nothing Then mProjectedCollarCentroid.Load(projectedCollarCentroid)
    End Sub


    Private ReadOnly mCollarCentroid As PointOverlayDisplaySettings = New PointOverlayDisplaySettings()
    Public ReadOnly Property CollarCentroid As PointOverlayDisplaySettings
        Get
            Return mCollarCentroid
        End Get
    End Property

    Private ReadOnly mProjectedCollarCentroid As PointOverlayDisplaySettings = New PointOverlayDisplaySettings()
    Public ReadOnly Property ProjectedCollarCentroid As PointOverlayDisplaySettings
        Get
            Return mProjectedCollarCentroid
        End Get
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        ' Requires the exact same runtime type, so an instance of a derived class never equals a
        ' base instance, even when the centroids match.
        If obj Is Nothing OrElse Not obj.GetType() Is Me.GetType() Then
            Return False
        End If

        Dim settings As OverlayPointsDisplaySettings = CType(obj, OverlayPointsDisplaySettings)
        ' Calls the shared Object.Equals, which treats two Nothing values as equal and otherwise
        ' calls the child's overridden Equals.
        Return Equals(Me.mCollarCentroid, settings.mCollarCentroid) AndAlso
               Equals(Me.mProjectedCollarCentroid, settings.mProjectedCollarCentroid)
    End Function

    '''<inheritdoc/>
    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        Dim displaySettings = TryCast(settings, OverlayPointsDisplaySettings)

        ' A Nothing argument, or one of another type, is ignored and the current values are left
        ' unchanged.
        If displaySettings Is Nothing Then Return

        ' Loads into the existing child instances, so anything already bound to CollarCentroid or
        ' ProjectedCollarCentroid sees the new values.
        mCollarCentroid.Load(displaySettings.mCollarCentroid)

        mProjectedCollarCentroid.Load(displaySettings.mProjectedCollarCentroid)

    End Sub

    '''<inheritdoc/>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    '''<inheritdoc/>
    Public Function Clone() As OverlayPointsDisplaySettings
        Dim o As New OverlayPointsDisplaySettings()
        ' Load fills the fresh children in place, so the clone shares no centroid instance with
        ' this object.
        o.Load(Me)

        Return o
    End Function
End Class
