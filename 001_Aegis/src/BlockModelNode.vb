' Shows the project's block model as a tree node, taking visibility and Enabled state from the
' model's BlockModelEntity. The constructor captures project.BlockModel, stores it as Tag and as
' the reference object, and caches its entity. Deleting sets the project's BlockModel to Nothing
' without asking. Renaming is refused, and the only action is Properties.
Option Explicit On
Option Strict On

Imports ProjectTree.NodeClass

Public Class BlockModelNode
    Inherits BlockModelProjectTreeNode
    Implements IDeleteable
    Implements IRenameable
    Implements IVisibleChangeable
    Implements ISupportsActions

    Private _project As Project
    Private _blockModel As UUBase.Common.Core.BlockModel
    ''' <summary>
    ''' Cached entity. Enabled and Visible fall back to defaults when it is Nothing.
    ''' </summary>
    Private _blockModelEntity As BlockModelEntity

    Public Sub New(project As Project)

        ' The project must not be Nothing. Its BlockModel becomes the node object (its Tag).
        MyBase.New()
        ' A Nothing project throws here, and a Nothing BlockModel fails later in
        ' UpdateBlockModelNode.
        Me.Tag = project.BlockModel

        _project = project
        _blockModel = project.BlockModel

        UpdateBlockModelNode()

    End Sub

    Private Sub UpdateBlockModelNode()

        ' CType passes Nothing through unchanged, but an entity of any other type raises
        ' InvalidCastException.
        _blockModelEntity = CType(_blockModel.BlockModelEntity, BlockModelEntity)

    End Sub

    Private Sub _model_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Any property change refreshes the node, whichever property changed.
        Update()
    End Sub

    Public ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
        Get
            ' Deletion needs existing GlobalSettings with ReadOnlyMode off. A missing project or
            ' missing settings returns False.
            Return Not (_project?.GlobalSettings Is Nothing OrElse _project.GlobalSettings.ReadOnlyMode)
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _blockModel
        End Get
    End Property


    Public Sub Delete() Implements IDeleteable.Delete
        Delete(True)
    End Sub

    Public Overridable Sub Delete(confirm_delete As Boolean) Implements IDeleteable.Delete
        ' confirm_delete is ignored. This node's own _blockModel and Tag still reference the
        ' removed model.
        _project.BlockModel = Nothing
    End Sub

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            Return StatusTypes.OkStatus
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            If _blockModelEntity IsNot Nothing Then
                Return _blockModelEntity.Visible
            End If
            ' Without an entity, Enabled defers to the base class.
            Return MyBase.Enabled
        End Get
    End Property


    Public Overrides ReadOnly Property Text As String
        Get
            If _blockModel.isRotated Then
                ' A rotated model named "Pit" shows "Pit (" followed by the localized rotated
                ' label and ")".
                Return String.Format("{0} ({1})", _blockModel.Id, My.Resources.UI_Strings.str_Rotated)
            End If
            Return _blockModel.Id
        End Get
    End Property

    Public Property Id As String Implements IRenameable.Id
        Get
            Return _blockModel.Id
        End Get
        Set(value As String)
            _blockModel.Id = value
        End Set
    End Property

    Public ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Get
            Return False
        End Get
    End Property

    Public Property Visible As Boolean Implements IVisibleChangeable.Visible
        Get
            If _blockModelEntity IsNot Nothing Then
                Return _blockModelEntity.Visible
            End If
            ' Without an entity the model reports visible, and setting Visible does nothing.
            Return True
        End Get
        Set(value As Boolean)
            If _blockModelEntity IsNot Nothing Then
                _blockModelEntity.Visible = value
            End If
        End Set
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            Return New ISupportsActions.Action() {
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Properties, My.Resources.UI_Strings.str_Properties)
            }
        End Get
    End Property

End Class
