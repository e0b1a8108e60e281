' A project-tree node that wraps one RingEntity and exposes it for display, renaming, visibility
' toggling and a context menu of ring actions. Text, enabled state, status and visibility are read
' live from the entity rather than cached, and the constructor subscribes to the entity's
' PropertyChanged so that the property names listed in ApplyStatus_PropertyChanged call Update to
' refresh the node. Editing depends on IsParentEditable, which walks from the ring set to the
' scenario, project and global settings; rename, delete and most actions that change data are
' enabled only when that chain exists and the project is not in read-only mode.
Imports Aegis.My.Resources
Imports Aegis.ViewModels.My.Resources
Imports ProjectTree.NodeClass
Imports UUBase.Common.Core
Imports UUBase.Common.Core.My.Resources


Public Class RingNode
    Inherits GenericProjectTreeNode(Of UUBase.Common.Core.Ring)
    Implements IRenameable
    Implements ISupportsActions
    Implements IVisibleChangeable

    ''' <summary>
    ''' Assigned once in the constructor and never replaced; every property of the node reads
    ''' through it.
    ''' </summary>
    Private m_RingEntity As RingEntity

    ''' <summary>
    ''' Actions passes these localized strings as both the label and the command of each non-export
    ''' action, so a command is identified by the same text the user sees.
    ''' </summary>
    Public Shared ReadOnly PROPERTIES_COMMAND As String = UI_Strings.str_Properties
    Public Shared ReadOnly IREDES_COMMAND As String = UI_Strings.str_Export_to_IREDES_Format
    Public Shared ReadOnly DATAMINE_COMMAND As String = UI_Strings.str_Export_Hole_toes_and_collars_to_file
    Public Shared ReadOnly EXPORT_HOLE_PIVOTS_COMMAND As String = UI_Strings.str_Export_Hole_pivots_to_file
    Public Shared ReadOnly ISOSURFACE_COMMAND As String = UI_Strings.str_Isosurface_Ring
    Public Shared ReadOnly EXTEND_CONTRACT_HOLES_COMMAND As String = UI_Strings.str_Extend_Contract_Holes
    Public Shared ReadOnly DELETE_MULTIPLE_HOLES_COMMAND As String = UI_Strings.str_Delete_Multiple_Holes
    Public Shared ReadOnly DELETE_MULTIPLE_CHARGES_COMMAND As String = UI_Strings.str_Delete_Charges
    Public Shared ReadOnly LOCKRING_COMMAND As String = UI_Strings.str_Lock_Holes
    Public Shared ReadOnly UNLOCKRING_COMMAND As String = UI_Strings.str_Un_lock_Holes
    Public Shared ReadOnly EXPORT_HOLE_COLLARS_COMMAND As String = UI_Strings.str_Export_Hole_Collars_to_File
    Public Shared ReadOnly EXPORT_HOLE_TOES_COMMAND As String = UI_Strings.str_Export_Hole_Toes_to_File
    Public Shared ReadOnly EXPORT_RING_OUTLINE_COMMAND As String = UI_Strings.str_Export_Ring_Outline_to_File
    Public Shared ReadOnly COPY_HOLES_TO_COMMAND As String = UI_Strings.str_Copy_Holes_To
    Public Shared ReadOnly BULK_OP_COMMAND As String = UI_Strings.str_Bulk_Operation

    Public Shared ReadOnly EXPORT_CHARGE_POINTS As String = UI_Strings.str_ExportAllChargesToAFile
    Public Shared ReadOnly EXPORT_RING_POINTS As String = UI_Strings.str_Export_Ring_Points_to_File1
    Public Shared ReadOnly EXPORT_BACKSIGHT_POINTS As String = UI_Strings.str_Export_Backsight_Points_to_File

    ''' <summary>
    ''' Set to True in the constructor and not changed in this class, so AllowDelete in practice
    ''' equals IsParentEditable.
    ''' </summary>
    Private m_AllowDelete As Boolean

    ''' <summary>The node of the ring given, under its ring set's node.</summary>
    Public Sub New(ringEntity As RingEntity)
        ' The node's displayed name comes from the Text override, which returns the entity's Id.
        MyBase.New(String.Empty, ringEntity.Ring, True)
        m_RingEntity = ringEntity
        m_AllowDelete = True
        ' Ties node refresh to the entity, so renames or visibility changes made elsewhere still
        ' redraw this node.
        AddHandler ringEntity.PropertyChanged, AddressOf ApplyStatus_PropertyChanged
    End Sub

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return m_RingEntity
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            ' Enabled mirrors visibility, so a hidden ring appears as a disabled node.
            Return m_RingEntity.Visible
        End Get
    End Property

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            ' AllHolesAreLocked is tested first so a ring that satisfies both checks reports
            ' AllHolesLocked; swapping the branches would make that status unreachable.
            If m_RingEntity.AllHolesAreLocked Then
                Return AbstractProjectTreeNode.StatusTypes.AllHolesLocked
            ElseIf m_RingEntity.ContainsLockedHoles Then
                Return AbstractProjectTreeNode.StatusTypes.ContainsLockedHoles
            Else
                Return AbstractProjectTreeNode.StatusTypes.NoStatus
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return m_RingEntity.Id
        End Get
    End Property

    Public ReadOnly Property RingEntity As RingEntity
        Get
            Return m_RingEntity
        End Get
    End Property

    Public Property Id As String Implements IRenameable.Id
        Get
            Return m_RingEntity.Id
        End Get
        Set
            ' Null, empty or whitespace names are ignored: setting "  " leaves the Id unchanged
            ' and skips Update.
            If Not String.IsNullOrWhiteSpace(Value) Then
                m_RingEntity.Id = Value
                Update()
            End If
        End Set
    End Property

    Public ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Get
            ' The null check comes first so IsParentEditable is not evaluated without an entity.
            Return m_RingEntity IsNot Nothing AndAlso IsParentEditable
        End Get
    End Property

    Private ReadOnly Property IsParentEditable As Boolean
        Get
            ' Null-conditional steps yield Nothing if the ring set or scenario is missing, which
            ' makes the result False.
            Dim parent = m_RingEntity?.RingSet?.Scenario

            Dim settings As GlobalSettings

            If parent Is Nothing Then
                settings = Nothing
            Else
                settings = parent.Project?.GlobalSettings

            End If

            ' The unguarded chain here is reached only after settings was found non-null, which
            ' means every link along it exists.
            Return settings IsNot Nothing AndAlso Not m_RingEntity.RingSet.Scenario.Project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' Built anew on each read, so enabled states and the lock label always reflect the
            ' entity's current state.
            Dim ringContainsLockedHoles As Boolean = m_RingEntity.ContainsLockedHoles
            ' True when the surveyed hole count equals the ring's hole count, e.g. 8 of 8, or 0 of
            ' 0 for an empty ring; it then disables the lock/unlock entry.
            Dim ringIsFullyLocked As Boolean = RingEntityCalculations.GetSurveyedHoleCount(m_RingEntity) = m_RingEntity.Ring.GetHoleCount()

            ' Delete entries also require the ring not be associated with a blast and have at
            ' least one hole or charge respectively; export entries share the str_Export label and
            ' are enabled even in read-only mode.
            Return New ISupportsActions.Action() _
            {
                New ISupportsActions.Action(RingNode.COPY_HOLES_TO_COMMAND, RingNode.COPY_HOLES_TO_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsParentEditable), IsParentEditable, False),
                New ISupportsActions.Action(RingNode.EXTEND_CONTRACT_HOLES_COMMAND, RingNode.EXTEND_CONTRACT_HOLES_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsParentEditable), IsParentEditable, False),
                New ISupportsActions.Action(RingNode.DELETE_MULTIPLE_HOLES_COMMAND, RingNode.DELETE_MULTIPLE_HOLES_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsParentEditable), Not RingEntityAccessors.RingAssociatedWithBlast(m_RingEntity) AndAlso RingEntityCalculations.GetHoleCount(m_RingEntity) > 0 AndAlso IsParentEditable, False),
                New ISupportsActions.Action(RingNode.DELETE_MULTIPLE_CHARGES_COMMAND, RingNode.DELETE_MULTIPLE_CHARGES_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsParentEditable), Not RingEntityAccessors.RingAssociatedWithBlast(m_RingEntity) AndAlso RingEntityCalculations.GetChargeCount(m_RingEntity) > 0 AndAlso IsParentEditable, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.IREDES_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_HOLE_COLLARS_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_HOLE_TOES_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.DATAMINE_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_HOLE_PIVOTS_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_RING_POINTS, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_RING_OUTLINE_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(UI_Strings.str_Export, RingNode.EXPORT_BACKSIGHT_POINTS, False, Nothing, True, True),
                New ISupportsActions.Action(If(m_RingEntity.AllHolesAreLocked, UI_Strings.str_Unlock, UI_Strings.str_Lock), If(m_RingEntity.AllHolesAreLocked, RingNode.UNLOCKRING_COMMAND, RingNode.LOCKRING_COMMAND), False, BitmapExtensions.GetMenuImage(If(m_RingEntity.AllHolesAreLocked, My.Resources.security_unlock_gold_16x16, My.Resources.security_lock_gold_16x16), IsParentEditable), Not ringIsFullyLocked AndAlso IsParentEditable, True),
                New ISupportsActions.Action(RingNode.ISOSURFACE_COMMAND, RingNode.ISOSURFACE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsParentEditable), IsParentEditable, False),
                New ISupportsActions.Action(RingNode.PROPERTIES_COMMAND, RingNode.PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False)
            }
        End Get
    End Property

    ''' <summary>
    ''' Writes through to the entity, then refreshes the node immediately.
    ''' </summary>
    Public Property Visible As Boolean Implements IVisibleChangeable.Visible
        Get
            Return m_RingEntity.Visible
        End Get
        Set
            m_RingEntity.Visible = Value
            Update()
        End Set
    End Property

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()
    End Sub

    Public ReadOnly Property AllowTransparent As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Deletion is refused whenever the parent chain is missing or the project is read-only.
    ''' </summary>
    Public ReadOnly Property AllowDelete As Boolean
        Get
            Return m_AllowDelete AndAlso IsParentEditable
        End Get
    End Property

    ''' <summary>
    ''' Only the listed property names trigger a refresh; any other change is ignored, so a new
    ''' property that affects the node's appearance must be added to a Case here. Names other than
    ''' Id and Visible are matched as literal strings and must match the entity's raised names
    ''' exactly.
    ''' </summary>
    Private Sub ApplyStatus_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case NameOf(m_RingEntity.Id), NameOf(m_RingEntity.Visible), "HoleGroupColour", "DisplayDepth", "HoleCollarDiameter", "ColorValue", "MarkerColor"
                Update()
            Case "Comment"
                Update()

            Case "MarkerStyle"
                Update()
        End Select
    End Sub

End Class
