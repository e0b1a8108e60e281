' Wraps an Eyeshot camera, exposing it read-only only within this assembly.
Namespace UU_CAD
Public Class CADCamera
    Friend ReadOnly Property GetCamera As devDept.Eyeshot.Camera

    Friend Sub New(camera As devDept.Eyeshot.Camera)
        GetCamera = camera
    End Sub

End Class
End Namespace
