' Declares the contracts for entities drawn in a CAD viewport: a visibility flag with change
' notification, building and releasing the viewport's rendering entity, and an intensity scale.
Imports UU_CAD.Serialization
Imports System.ComponentModel
Namespace UU_CAD
Public Interface ICADEntity
    Inherits INotifyPropertyChanged
    Property Visible As Boolean
End Interface
Public Interface ILocalCADEntity
    Inherits ICADEntity

    Function devDeptEntity(ByVal viewport As CADViewportWithOverlay) As devDept.Eyeshot.Entities.Entity
    Sub disposeDevDeptEntity(viewport As CADViewportWithOverlay)
End Interface
Public Enum Intensity As Integer
    Normal = 1
    Bright = 2
    Dark = 3
    Darker = 4
End Enum
End Namespace
