' Holds a camera's state as plain serializable properties: position and up vector as Single
' arrays, zoom distance with its minimum, maximum and step, field of view, and flags for rotation
' in progress and animated zoom with its step.
Imports Newtonsoft.Json
Imports calmeZo.Aegis.SecurityStrings
Namespace Serialization
    Public Class CameraDP
        Public Property Position As Single()
        Public Property UpVector As Single()
        Public Property ZoomDistance As Single
        Public Property MinimumZoomDistance As Single
        Public Property MaximumZoomDistance As Single
        Public Property ZoomStep As Single
        Public Property FieldOfView As Single
        Public Property RotationInProgress As Boolean
        Public Property AnimatedZoom As Boolean
        Public Property AnimatedZoomStep As Single

        Public Shared Function GetDataPackage(item As calmeZoDirect3DRingViewControl) As CameraDP


        End Function

        Public Shared Function SetDataPackage(dataPackage As CameraDP) As calmeZoDirect3DRingViewControl


        End Function

        ''' <summary>
        ''' Returns a one-element array whose name comes from a lookup call, not from NameOf as in
        ''' the other packages.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {k.agb.awqd(25324)}
        End Function
    End Class
End Namespace
