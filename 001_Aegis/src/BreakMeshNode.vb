' A project-tree node for a blast's break mesh. Color, Id and Visible pass straight through to the
' mesh, the node's selection is copied onto the mesh, and the node refreshes itself when the mesh
' reports a change in visibility, color or viewability. Adding to the drawing, renaming and
' deleting are all gated on the project's global settings not being read-only. Deleting asks for
' confirmation by default and then clears the blast's BreakMesh.
Imports System.ComponentModel
Imports ProjectTree.NodeClass
Imports Newtonsoft.Json
Imports UU_CAD
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Extensions
Imports UUBase.Common.Serialization

Public Class BreakMeshNode
    Inherits BreakMeshTreeNode
    Implements ISupportsActions

    ''' <summary>
    ''' The constructor accepts Nothing here, and OnSelectionChanged checks for it again.
    ''' </summary>
    Private _mesh As AegisMesh

    Private _blast As Blast

    ''' <summary>The tree node of a blast's break mesh.</summary>
    Public Sub New(mesh As AegisMesh, blast As Blast)
        MyBase.New()
        _mesh = mesh
        _blast = blast
        ' This subscription is what lets OnSubNodePropertyChanged refresh the node when the mesh
        ' changes.
        If _mesh IsNot Nothing Then AddHandler _mesh.PropertyChanged, AddressOf OnSubNodePropertyChanged
    End Sub

    Public Shared ReadOnly ADD_TO_DRAWING_COMMAND As String = My.Resources.UI_Strings.str_Add_Break_Mesh_To_Drawing
    Public Shared ReadOnly EXPORT_COMMAND As String = My.Resources.UI_Strings.str_Export1
    Public Shared ReadOnly PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties


    Private ReadOnly Property Can_Add_to_Drawing As Boolean
        Get
            ' The null-conditional chain yields Nothing if the blast, scenario or project is
            ' missing, so those cases return False instead of throwing.
            Dim g = _blast?.Scenario?.Project?.GlobalSettings

            ' By this point the chain is known to be non-null, so the direct walk cannot fail.
            Return g IsNot Nothing AndAlso _blast.Scenario.Project.GlobalSettings.ReadOnlyMode = False
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _mesh
        End Get
    End Property

    Public ReadOnly Property Actions() As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' The add action's fifth argument also requires the blast to have a break mesh. Export
            ' and properties pass True there even in read-only mode. Export shows str_Export but
            ' is keyed by EXPORT_COMMAND.
            Return New List(Of ISupportsActions.Action) _
                From {
                    New ISupportsActions.Action(ADD_TO_DRAWING_COMMAND, ADD_TO_DRAWING_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, Can_Add_to_Drawing), _blast.BreakMesh IsNot Nothing AndAlso Can_Add_to_Drawing, False),
                    New ISupportsActions.Action(My.Resources.UI_Strings.str_Export, EXPORT_COMMAND, False, Nothing, True, False),
                    New ISupportsActions.Action(PROPERTIES_COMMAND, PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False)
                 }
        End Get
    End Property

    ''' <summary>
    ''' Renaming uses the same read-only gate as adding to the drawing.
    ''' </summary>
    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return Can_Add_to_Drawing
        End Get
    End Property

    Public ReadOnly Property Blast As Blast
        Get
            Return _blast
        End Get
    End Property

    Public ReadOnly Property Mesh As AegisMesh
        Get
            Return _Mesh
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Return _mesh.Color
        End Get
        Set(ByVal value As Color)
            _mesh.Color = value
        End Set
    End Property

    Public Overrides Property Id As String
        Get
            Return _mesh.Id
        End Get
        Set(ByVal value As String)
            _mesh.Id = value
        End Set
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return _mesh.Visible
        End Get
        Set(ByVal value As Boolean)
            _mesh.Visible = value
            ' Hiding the mesh also deselects the node, so a hidden mesh is not left selected.
            If _mesh.Visible = False Then Me.Selected = False
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            ' The text follows the mesh's Id, so renaming through Id changes what the tree shows.
            Return Me.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            ' In Visual Basic, Nothing for an enum is its zero value.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return Can_Add_to_Drawing
        End Get
    End Property

    ''' <summary>
    ''' Called without an argument, deletion always asks for confirmation first.
    ''' </summary>
    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(ByVal confirm_delete As Boolean)
        'Confirm that we want to actually delete this
        If confirm_delete Then
            ' Cancel is the default button, so pressing Enter keeps the mesh. Only Cancel aborts
            ' the delete.
            If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the1, My.Resources.UI_Strings.str_Delete_Wireframe, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        'Delete the object.
        _blast.BreakMesh = Nothing
    End Sub

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()
        ' Copies the tree selection onto the mesh so both stay in step.
        If _mesh Is Nothing = False Then
            _mesh.Selected = Me.Selected
        End If
    End Sub

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            ' Enabled only when the mesh is visible, the blast is visible and its scenario is the
            ' project's active one. For example, a visible mesh in an inactive scenario gives
            ' False.
            If _mesh.Visible Then
                If _blast.Scenario.Project.ActiveScenario Is _blast.Scenario AndAlso _blast.Visible Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Get
    End Property

    Private Sub OnSubNodePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        ' Only these three property names trigger Update, and every other mesh change is ignored.
        ' NameOf(Mesh.Visible) gives just "Visible".
        Select Case e.PropertyName

            ' This literal must match exactly the name the mesh raises.
            Case "Currently_Viewable"
                ' Update
                Update()

            Case NameOf(Mesh.Visible)
                ' Update
                Update()

            Case NameOf(Mesh.Color)
                ' Update
                Update()

        End Select


    End Sub
End Class
