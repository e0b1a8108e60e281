Imports UUBase.Common.Math.Geometry

Namespace Forms

    ''' <summary>
    ''' Derives a line at a fixed height above the floor of a drift: each point of the polyline picked
    ''' is dropped straight down onto the wireframe picked (the drift), then raised by the distance
    ''' entered. Points above no part of the wireframe are left out. The new line is added to the
    ''' project's polylines.
    ''' </summary>
    Public Class LineToFixedDistanceFromDriftFloorForm
        Inherits ChildFormSuperClass

        ''' <summary>How far below a point the floor is looked for, in metres.</summary>
        Private Const SearchDepth As Double = 1000.0

        Private ReadOnly _viewport As UU_CAD.CADViewportControl
        Private ReadOnly _polylines As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(130, 12), .Width = 220}
        Private ReadOnly _meshes As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(130, 42), .Width = 220}
        Private ReadOnly _distance As New NumericUpDown With {.Location = New Point(130, 72), .Width = 220, .DecimalPlaces = 3, .Maximum = 1000, .Minimum = -1000}

        Public Sub New(globalSettings As GlobalSettings, viewport As UU_CAD.CADViewportControl)
            MyBase.New(globalSettings)
            _viewport = viewport
            Text = My.Resources.UI_Strings.str_Drift_Floor_Line_Title
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(362, 145)
            Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Drift_Floor_Line_Polyline, .Location = New Point(12, 15), .AutoSize = True})
            Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Drift_Floor_Line_Drift, .Location = New Point(12, 45), .AutoSize = True})
            Controls.Add(New Label With {.Text = String.Format(My.Resources.UI_Strings.str_Drift_Floor_Line_Distance, If(globalSettings.ActiveProject.Metric, "m", "ft")), .Location = New Point(12, 75), .AutoSize = True})
            For Each path In globalSettings.ActiveProject.CADPaths.OfType(Of AegisPath)()
                _polylines.Items.Add(New DevComponents.Editors.ComboItem(path.Id) With {.Tag = path})
            Next
            For Each mesh In globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)()
                _meshes.Items.Add(New DevComponents.Editors.ComboItem(mesh.Id) With {.Tag = mesh})
            Next
            If _polylines.Items.Count > 0 Then _polylines.SelectedIndex = 0
            If _meshes.Items.Count > 0 Then _meshes.SelectedIndex = 0
            Controls.AddRange({_polylines, _meshes, _distance})
            Dim okButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_OK, .Location = New Point(194, 108)}
            Dim cancelButton As New Button With {.Text = My.Resources.UI_Strings.str_Dialog_Cancel, .Location = New Point(275, 108), .DialogResult = DialogResult.Cancel}
            AddHandler okButton.Click, Sub(s, e)
                                           Dim polyline = TryCast(TryCast(_polylines.SelectedItem, DevComponents.Editors.ComboItem)?.Tag, AegisPath)
                                           Dim drift = TryCast(TryCast(_meshes.SelectedItem, DevComponents.Editors.ComboItem)?.Tag, AegisMesh)
                                           If polyline Is Nothing OrElse drift Is Nothing Then Return
                                           Dim toMetres = If(globalSettings.ActiveProject.Metric, 1.0, 0.3048)
                                           If CreateLine(polyline, drift, CDbl(_distance.Value) * toMetres) Is Nothing Then
                                               MessageBox.Show(Me, My.Resources.UI_Strings.str_Drift_Floor_Line_None, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                               Return
                                           End If
                                           Close()
                                       End Sub
            AddHandler cancelButton.Click, Sub(s, e) Close()
            Controls.AddRange({okButton, cancelButton})
            AcceptButton = okButton
            Me.CancelButton = cancelButton
        End Sub

        ''' <summary>
        ''' The line at the distance (metres) above the drift's floor under the polyline, added to the
        ''' project; Nothing when fewer than two of its points lie above the drift.
        ''' </summary>
        Public Function CreateLine(polyline As AegisPath, drift As AegisMesh, distance As Double) As AegisPath
            Dim down As New Vector3(0, 0, -1)
            Dim points As New List(Of Point3)
            For Each p As Point3 In polyline.Points
                Dim floor = UUBase.Common.Math.Geometry.Mesh.FindIntersectionWith({drift}, p, down, SearchDepth)
                If floor IsNot Nothing Then points.Add(New Point3(floor.X, floor.Y, floor.Z + distance))
            Next
            If points.Count < 2 Then Return Nothing
            Dim line As New AegisPath(points, polyline.Color, String.Format(My.Resources.UI_Strings.str_Drift_Floor_Line_Name, polyline.Id, distance), polyline.SourceFile)
            _global.ActiveProject.CADPaths.Add(line)
            _global.ActiveProject.IsDirty = True
            _viewport?.Invalidate()
            Return line
        End Function

    End Class

End Namespace
