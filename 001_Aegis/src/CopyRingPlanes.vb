Public Class CopyRingPlanes

    Private m_OkButtonPressed As Boolean

    ''' <summary>
    ''' The planes of the other ring sets' rings that the active ring set's reference line crosses, to be
    ''' copied to it; in append mode those at the position of one of its rings are left out.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, isInAppendMode As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        StopeRingTree.SetupStopeRingTree(globalSettings, isInAppendMode, globalSettings.ActiveProject.ActiveScenario.ActiveRingSet)
        AddHandler Me.FormClosing, AddressOf Copy_Ring_Plane_FormClosing
    End Sub

    Public ReadOnly Property GeneratedRings() As System.Collections.Generic.List(Of RingEntity)
        Get
            Return StopeRingTree.GeneratedRings
        End Get
    End Property

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Set before Close so the closing handler keeps the checked rings.
        m_OkButtonPressed = True
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        Me.Close()
    End Sub

    Private Sub Copy_Ring_Plane_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Any close without pressing OK clears the tree's ring selection.
        If m_OkButtonPressed = False Then
            StopeRingTree.DeSelectRings()
        End If
    End Sub
End Class
