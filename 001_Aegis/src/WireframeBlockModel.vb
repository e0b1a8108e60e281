Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Meshes the active project's block model by its legend: for each legend entry chosen, the
''' surface round the blocks whose value of the shown field falls in the entry's range, in the
''' entry's fill colour and named after it. OK adds the meshes to the project under one group.
''' </summary>
Public Class WireframeBlockModel
    Inherits ChildFormSuperClass

    Private _entriesList As CheckedListBox
    Private _groupLabel As Label
    Private _groupNameTextBox As TextBox
    Private _buttonPanel As Panel
    Private WithEvents _okButton As Button
    Private WithEvents _cancelButton As Button

    ''' <summary>The meshing of the active project's block model by its legend.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        Dim project = globalSettings.ActiveProject
        If project.Legend IsNot Nothing Then
            For Each entry In project.Legend.Entries
                _entriesList.Items.Add(New EntryItem(entry), True)
            Next
        End If
        _groupNameTextBox.Text = If(project.BlockModel Is Nothing OrElse String.IsNullOrEmpty(project.BlockModel.Id),
                                    My.Resources.UI_Strings.str_Block_Model, project.BlockModel.Id)
        _okButton.Enabled = project.BlockModel IsNot Nothing AndAlso _entriesList.Items.Count > 0
    End Sub

    ''' <summary>
    ''' The surface round the blocks of the model whose value of the field falls in the entry's
    ''' range: the field sampled at the block centres, 1 inside the range and 0 elsewhere (also
    ''' one layer round the model, so the surface closes), meshed at one half.
    ''' </summary>
    Public Shared Function MeshEntry(model As BlockModel, field As Integer, entry As Legend.LegendEntry) As Mesh
        Dim values = model.GetScalarField(field)
        Dim nu = model.NX + 2, nv = model.NY + 2, nw = model.NZ + 2
        Dim data(nu * nv * nw - 1) As Single
        For iz = 0 To model.NZ - 1
            For iy = 0 To model.NY - 1
                For ix = 0 To model.NX - 1
                    If entry.Contains(values(ix + iy * model.NX + iz * model.NX * model.NY)) Then
                        data((ix + 1) + (iy + 1) * nu + (iz + 1) * nu * nv) = 1.0F
                    End If
                Next
            Next
        Next
        Dim size = model.DefaultSize
        Dim mesher As New Mesher(model.Origin - 0.5 * size, New Vector3(size.X, 0, 0), New Vector3(0, size.Y, 0), New Vector3(0, 0, size.Z),
                                 nu, nv, nw, data)
        Return mesher.Mesh(0.5)
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles _okButton.Click
        Dim project = _global.ActiveProject
        Dim field = If(project.BlockModelDisplayParameters Is Nothing, 0, project.BlockModelDisplayParameters.BlockModelField)
        Cursor = Cursors.WaitCursor
        Try
            For Each item As EntryItem In _entriesList.CheckedItems
                Dim mesh = MeshEntry(project.BlockModel, field, item.Entry)
                If mesh.triangleIndices.Length = 0 Then Continue For
                Dim aegisMesh As New AegisMesh(mesh, item.Entry.FillColor, item.ToString(), String.Empty, AegisMesh.MeshType.Unspecified)
                aegisMesh.GroupName = _groupNameTextBox.Text
                project.CADMeshes.Add(aegisMesh)
            Next
        Finally
            Cursor = Cursors.Default
        End Try
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles _cancelButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub InitializeComponent()
        _entriesList = New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
        _groupLabel = New Label With {.Dock = DockStyle.Top, .Text = My.Resources.UI_Strings.str_GroupName_, .AutoSize = False, .Height = 20}
        _groupNameTextBox = New TextBox With {.Dock = DockStyle.Top}
        _buttonPanel = New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
        _okButton = New Button With {.Text = My.Resources.UI_Strings.str_OK, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Size = New Size(80, 26)}
        _cancelButton = New Button With {.Text = My.Resources.UI_Strings.str_Cancel, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Size = New Size(80, 26)}

        SuspendLayout()
        _okButton.Location = New Point(_buttonPanel.Width - 176, 5)
        _cancelButton.Location = New Point(_buttonPanel.Width - 88, 5)
        _buttonPanel.Controls.Add(_okButton)
        _buttonPanel.Controls.Add(_cancelButton)
        Controls.Add(_entriesList)
        Controls.Add(_groupNameTextBox)
        Controls.Add(_groupLabel)
        Controls.Add(_buttonPanel)
        AcceptButton = _okButton
        CancelButton = _cancelButton
        ClientSize = New Size(360, 320)
        Name = "WireframeBlockModel"
        Text = My.Resources.UI_Strings.str_Mesh_Block_Model
        StartPosition = FormStartPosition.CenterParent
        ResumeLayout(False)
    End Sub

    ''' <summary>A legend entry in the list, shown by its description (else its range).</summary>
    Private Class EntryItem
        Public Sub New(entry As Legend.LegendEntry)
            Me.Entry = entry
        End Sub

        Public ReadOnly Property Entry As Legend.LegendEntry

        Public Overrides Function ToString() As String
            If Not String.IsNullOrEmpty(Entry.Description) Then Return Entry.Description
            Return Entry.LowerBound.ToString() & " - " & Entry.UpperBound.ToString()
        End Function
    End Class

End Class
