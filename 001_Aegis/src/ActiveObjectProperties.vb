' Shows one object from the active project in a property grid, chosen by the ObjectLevel value
' selected in the combo. The constructor keeps the project's interaction object and fills the
' combo with ObjectLevel, starting at Hole. It then attaches SourceObjectChangedHandler and calls
' it once, so the grid is filled before the user changes anything. The handler maps each combo
' index to one active object. Where a level is reached through an active ring entity or stope that
' is Nothing, the grid gets Nothing and goes blank instead of throwing. The four private methods
' below each repeat the handler's assignments for a subset of the levels.
Partial Public Class ActiveObjectProperties
    Inherits ChildFormSuperClass
    Private mActiveProject As ProjectInteractionObject

    ''' <summary>A property grid of the active hole, ring, ring set, scenario or loading parameters, chosen in the combo.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        mActiveProject = globalSettings.InteractionObject
        EnumerationComboBox1.Initialize(GetType(ObjectLevel), ObjectLevel.Hole)
        AddHandler EnumerationComboBox1.SelectedIndexChanged, AddressOf SourceObjectChangedHandler
        SourceObjectChangedHandler(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' SelectedIndex is compared directly with these members, so their declaration order (Hole = 0
    ''' through RingsetLoadingParameters = 6) must match the combo's item order. Inserting or
    ''' reordering a member shifts every mapping.
    ''' </summary>
    Public Enum ObjectLevel
        Hole
        Ring
        RingEntity
        Ringset
        Scenario
        RingLoadingParameters
        RingsetLoadingParameters
    End Enum
    Public Sub SourceObjectChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        Select Case EnumerationComboBox1.SelectedIndex
            Case ObjectLevel.Hole
                Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveHole(True)
            Case ObjectLevel.Ring
                ' If there is no active ring entity, the grid is cleared instead of reading Ring
                ' from Nothing.
                Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveRingEntity Is Nothing, Nothing, mActiveProject.ActiveRingEntity.Ring)
            Case ObjectLevel.RingEntity
                Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveRingEntity
            Case ObjectLevel.Ringset
                ' The Ringset level shows the project's ActiveStope.
                Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveStope
            Case ObjectLevel.Scenario
                Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveScenario
            Case ObjectLevel.RingLoadingParameters
                Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveRingEntity Is Nothing, Nothing, mActiveProject.ActiveRingEntity.LoadingParameters)
            Case ObjectLevel.RingsetLoadingParameters
                Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveStope Is Nothing, Nothing, mActiveProject.ActiveStope.LoadingParameters)
        End Select


    End Sub

    ''' <summary>
    ''' Covers only the Hole level, making the same assignment as SourceObjectChangedHandler.
    ''' </summary>
    Private Sub EnumerationComboBox1_SelectedIndexChanged(sender As Object)
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.Hole Then
            Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveHole(True)
        End If
    End Sub

    ''' <summary>
    ''' Covers the RingEntity, Ring and RingLoadingParameters levels with the handler's Nothing
    ''' guards.
    ''' </summary>
    Private Sub EnumerationComboBox1_TextChanged()
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.RingEntity Then
            Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveRingEntity
        End If
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.Ring Then
            Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveRingEntity Is Nothing, Nothing, mActiveProject.ActiveRingEntity.Ring)
        End If
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.RingLoadingParameters Then
            Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveRingEntity Is Nothing, Nothing, mActiveProject.ActiveRingEntity.LoadingParameters)
        End If
    End Sub

    ''' <summary>
    ''' Covers the Ringset and RingsetLoadingParameters levels, guarding a missing stope.
    ''' </summary>
    Private Sub EnumerationComboBox1_SelectedIndexChanged_1(sender As Object)
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.Ringset Then
            Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveStope
        End If
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.RingsetLoadingParameters Then
            Me.AdvPropertyGrid1.SelectedObject = If(mActiveProject.ActiveStope Is Nothing, Nothing, mActiveProject.ActiveStope.LoadingParameters)
        End If
    End Sub

    ''' <summary>
    ''' Covers only the Scenario level.
    ''' </summary>
    Private Sub EnumerationComboBox1_TextChanged_1()
        If EnumerationComboBox1.SelectedIndex = ObjectLevel.Scenario Then
            Me.AdvPropertyGrid1.SelectedObject = mActiveProject.ActiveScenario
        End If
    End Sub
End Class
