Imports System.ComponentModel

''' <summary>
''' The properties of one wireframe (mesh): its name, visibility, transparency, colour and kind,
''' which change the mesh as they are edited, and its read-only measures (volume, points, triangles,
''' extent, source file). Cancel puts the mesh back as it was when the window opened.
''' </summary>
Public Class WireframeProperties7
    Inherits ChildFormSuperClass

    Private ReadOnly _viewModel As WireframePropertiesViewModel
    Private ReadOnly _grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}

    Public Sub New(globalSettings As GlobalSettings, mesh As AegisMesh, title As String)
        MyBase.New(globalSettings)
        _viewModel = New WireframePropertiesViewModel(mesh, globalSettings.ActiveProject.Metric)
        Text = String.Format("{0}: {1}", title, mesh.Id)
        ClientSize = New Size(380, 460)
        _grid.SelectedObject = _viewModel
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        Dim cancelButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_Cancel}
        Dim okButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_OK}
        AddHandler okButton.Click, Sub(s, e) Accept()
        AddHandler cancelButton.Click, Sub(s, e) Cancel()
        buttons.Controls.AddRange({cancelButton, okButton})
        Controls.Add(_grid)
        Controls.Add(buttons)
    End Sub

    Public ReadOnly Property ViewModel As WireframePropertiesViewModel
        Get
            Return _viewModel
        End Get
    End Property

    ''' <summary>Keeps the edits (the report style too) and marks the project changed when the mesh changed.</summary>
    Public Sub Accept()
        _viewModel.ApplyUnappliedChanges()
        If _viewModel.MeshHasChanged() Then _global.ActiveProject.IsDirty = True
        Close()
    End Sub

    ''' <summary>Puts the mesh back as it was.</summary>
    Public Sub Cancel()
        _viewModel.Revert()
        Close()
    End Sub

End Class
