''' <summary>
''' Bridges ring outlines into meshes. Each call asks the held GenerateRingOutlineController for a
''' fresh RingOutlineGenerator, wraps it in a new RingOutlineBridger and returns the result's
''' Meshes. The controller must be assigned first, or either call fails on Nothing.
''' </summary>
Public Class BridgeRingOutlinesController

    Private m_generateOulineController As GenerateRingOutlineController

    Public Function GenerateBridgedMeshes() As AegisMeshList
        Dim rgp As RingOutlineGenerator = m_generateOulineController.BuildRingOutlineGenerator()
        Dim bridger As RingOutlineBridger = New RingOutlineBridger(rgp)
        Return bridger.BridgeRings(m_generateOulineController.SelectedRings).Meshes
    End Function

    ''' <summary>
    ''' Same pipeline, but bridges caller-given paths instead of the controller's SelectedRings.
    ''' </summary>
    Public Function GenerateBridgedMeshes(paths As List(Of AegisPath)) As AegisMeshList
        Dim rgp As RingOutlineGenerator = m_generateOulineController.BuildRingOutlineGenerator()
        Dim bridger As RingOutlineBridger = New RingOutlineBridger(rgp)
        Return bridger.BridgePaths(paths).Meshes
    End Function

    Public Property GenerateOutlineController As GenerateRingOutlineController
        Get
            Return m_generateOulineController
        End Get
        Set(value As GenerateRingOutlineController)
            ' Compares by reference, so reassigning the same instance does nothing.
            If Not m_generateOulineController Is value Then
                m_generateOulineController = value
            End If
        End Set
    End Property

End Class
