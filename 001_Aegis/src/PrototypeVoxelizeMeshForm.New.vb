''' <summary>The rest of PrototypeVoxelizeMeshForm (PrototypeVoxelizeMeshForm.vb): its constructor.</summary>
Partial Public Class PrototypeVoxelizeMeshForm

    ''' <summary>The voxelizing prototype of the debug window, on the program's settings and viewport.</summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As UU_CAD.CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_viewport = viewport
        FillListOfMeshs()
    End Sub

End Class
