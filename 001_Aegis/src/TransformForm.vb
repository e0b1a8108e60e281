Imports UU_CAD

''' <summary>
''' Offsets polylines and meshes of the project: each one is replaced by a copy moved by the
''' distances entered along X (east), Y (north) and Z (up), in the project's length unit.
''' </summary>
Public Class TransformForm
    Inherits ChildFormSuperClass

    Private ReadOnly _paths As AegisPath()
    Private ReadOnly _meshes As AegisMesh()
    ''' <summary>
    ''' Index 0, 1 and 2 hold X, Y and Z, always in the project's length unit; Offset converts to
    ''' metres only when read.
    ''' </summary>
    Private ReadOnly _offsets As NumericUpDown() = {New NumericUpDown(), New NumericUpDown(), New NumericUpDown()}

    Public Sub New(globalSettings As GlobalSettings, paths As AegisPath(), meshes As AegisMesh())
        MyBase.New(globalSettings)
        ' A null array becomes an empty one, so ApplyOffset's loops simply do nothing for that
        ' kind of object.
        _paths = If(paths, New AegisPath() {})
        _meshes = If(meshes, New AegisMesh() {})
        Text = My.Resources.UI_Strings.str_Transform_Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(300, 160)
        ' The labels only name the unit; the spinners themselves hold plain numbers.
        Dim unit = If(globalSettings.ActiveProject.Metric, "m", "ft")
        Dim names = {"X", "Y", "Z"}
        For i = 0 To 2
            Controls.Add(New Label With {.Text = String.Format("{0} ({1})", names(i), unit), .Location = New Point(12, 15 + i * 30), .AutoSize = True})
            _offsets(i).Location = New Point(100, 12 + i * 30)
            _offsets(i).Width = 180
            _offsets(i).DecimalPlaces = 3
            ' Assigning a value outside plus or minus one million throws, and SetOffset gets no
            ' range check beyond this.
            _offsets(i).Minimum = -1000000
            _offsets(i).Maximum = 1000000
            Controls.Add(_offsets(i))
        Next
        Dim okButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_OK, .Location = New Point(124, 120), .DialogResult = DialogResult.OK}
        Dim cancelButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_Cancel, .Location = New Point(205, 120), .DialogResult = DialogResult.Cancel}
        ' The button's DialogResult is OK, but the offset is applied in this handler before the
        ' form closes.
        AddHandler okButton.Click, Sub(s, e) ApplyOffset()
        AddHandler cancelButton.Click, Sub(s, e) Close()
        Controls.AddRange({okButton, cancelButton})
        AcceptButton = okButton
        Me.CancelButton = cancelButton
    End Sub

    ''' <summary>The offsets entered, in metres.</summary>
    Public ReadOnly Property Offset As UUBase.Common.Math.Geometry.Vector3
        Get
            ' In feet projects each value is multiplied by 0.3048, so 10 becomes 3.048 metres.
            Dim toMetres = If(_global.ActiveProject.Metric, 1.0, 0.3048)
            Return New UUBase.Common.Math.Geometry.Vector3(CDbl(_offsets(0).Value) * toMetres, CDbl(_offsets(1).Value) * toMetres, CDbl(_offsets(2).Value) * toMetres)
        End Get
    End Property

    ''' <summary>Sets the offsets, in the project's length unit.</summary>
    Public Sub SetOffset(x As Decimal, y As Decimal, z As Decimal)
        _offsets(0).Value = x
        _offsets(1).Value = y
        _offsets(2).Value = z
    End Sub

    ''' <summary>Replaces each polyline and mesh of the project by its copy moved by the offset.</summary>
    Public Sub ApplyOffset()
        Dim v = Offset
        ' A 4x4 translation: applied to a column vector (x, y, z, 1) it gives (x + v.X, y + v.Y, z
        ' + v.Z, 1).
        Dim matrix As Double(,) = {{1, 0, 0, v.X}, {0, 1, 0, v.Y}, {0, 0, 1, v.Z}, {0, 0, 0, 1}}
        Dim project = _global.ActiveProject
        For Each path In _paths
            Dim index = project.CADPaths.IndexOf(path)
            ' A polyline no longer in the project's list is skipped; the others keep their
            ' position in it.
            If index < 0 Then Continue For
            project.CADPaths(index) = path.transform(matrix)
        Next
        ' The moved meshes are paired with the originals by index, so moved(i) must be the copy of
        ' _meshes(i).
        Dim moved = AegisMesh.TransformMeshCollection(_meshes, matrix)
        For i = 0 To _meshes.Length - 1
            Dim index = project.CADMeshes.IndexOf(_meshes(i))
            If index < 0 Then Continue For
            project.CADMeshes(index) = moved(i)
        Next
        ' The project is marked changed even when nothing was found to replace.
        project.IsDirty = True
        Close()
    End Sub

End Class
