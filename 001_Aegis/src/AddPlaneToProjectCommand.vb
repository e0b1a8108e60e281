' Command that adds one AegisPlane to a Project's CADPlanes list, with undo that removes it again.
' Execute and Redo share one path, guarded by GetErrorCode, which requires the plane to be absent.
' Undo is guarded by GetUndoErrorCode, which requires the plane to be present. Each check reports
' the first problem it finds as an Errors value.
Imports Aegis.IP
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.EqualityComparers
Imports UU_CAD

Public Class AddPlaneToProjectCommand
    Implements IUndoableCommand

    Private _project As Project
    Private _plane As AegisPlane

    Public Sub New(project As Project, plane As AegisPlane)
        _project = project
        _plane = plane
    End Sub

    Public ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
        Get
            Return My.Resources.UI_Strings.str_Create_Plane
        End Get
    End Property

    ''' <summary>
    ''' None must stay the first member so that its value is 0. CanExecute and CanUndo treat only a
    ''' code that converts to 0 as success.
    ''' </summary>
    Public Enum Errors
        None
        NullProject
        NullCADPlanes
        PlaneAlreadyInProject
        PlaneNotInProject
    End Enum

    Public Sub Undo() Implements IUndoableCommand.Undo
        If Not CanUndo() Then Throw New Exception(My.Resources.UI_Strings.ErrorOnUndo)
        _project.CADPlanes.Remove(_plane)
    End Sub

    Public Sub Redo() Implements IUndoableCommand.Redo
        Execute()
    End Sub

    Public Sub Execute() Implements ICommand.Execute
        If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.ErrorOnExecute)
        _project.CADPlanes.Add(_plane)
    End Sub

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return Convert.ToInt32(GetErrorCode) = 0
    End Function

    Public Function CanUndo() As Boolean
        Return Convert.ToInt32(GetUndoErrorCode) = 0
    End Function

    Public Function GetUndoErrorCode() As [Enum]
        If _project Is Nothing Then Return Errors.NullProject
        If _project.CADPlanes Is Nothing Then Return Errors.NullCADPlanes
        ' Membership is tested with ObjectReferenceComparer rather than the list's default
        ' equality. Undo therefore fails unless this exact plane instance is still in the list.
        If Not _project.CADPlanes.Contains(_plane, New ObjectReferenceComparer) Then Return Errors.PlaneNotInProject
        Return Errors.None
    End Function

    Public Function GetErrorCode() As [Enum] Implements ICommand.GetErrorCode
        If _project Is Nothing Then Return Errors.NullProject
        If _project.CADPlanes Is Nothing Then Return Errors.NullCADPlanes
        If _project.CADPlanes.Contains(_plane, New ObjectReferenceComparer) Then Return Errors.PlaneAlreadyInProject
        Return Errors.None
    End Function
End Class
