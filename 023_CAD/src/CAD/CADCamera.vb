Namespace CAD
Public Class CADCamera
    ''' <summary>
    ''' Read-only auto-property: assignable only inside this class, and Nothing until assigned.
    ''' </summary>
    Friend ReadOnly Property GetCamera As devDept.Eyeshot.Camera

End Class
End Namespace
