' Handles the option controls of the IREDES output dialog and the stope/ring selection that feeds
' it. The coordinate-convention radio buttons store a convention and push it through RingPreview
' to the rings of the drill selected in the drill grid. The other handlers copy control values
' into form properties. Checking nodes in the stope/ring tree adds or removes FileNamePreview
' entries in SelectedRings, which is bound to the output preview grid. SelectedRings is created in
' CreateDrillDataGridControl, so tree checking, UpdateOKButtonState and RingPreview rely on that
' having run.
Imports System.ComponentModel
Imports System.IO
Imports DevComponents.DotNetBar.SuperGrid
Imports IREDES.Core.CoreExtensions
Imports IREDES.Core

Namespace UI
Partial Public Class IREDESOutput
    Inherits Form
    Implements INotifyPropertyChanged

#Region " RadioButton Events "

    Private Sub YXRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles YXRRadioButton.CheckedChanged
        CSPictureBox.Image = My.Resources.Resources.YXR
        Me.RingCoordinateConvention = IREDES.Core.Ring.Transformation.YXR
        ' RingPreview exits without effect until a drill row has been selected, so before that the
        ' choice is only kept in RingCoordinateConvention.
        RingPreview()
    End Sub

    Private Sub ZXRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZXRRadioButton.CheckedChanged
        CSPictureBox.Image = My.Resources.Resources.ZXR
        Me.RingCoordinateConvention = IREDES.Core.Ring.Transformation.ZXR
        RingPreview()
    End Sub

    Private Sub XZRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles XZRRadioButton.CheckedChanged
        CSPictureBox.Image = My.Resources.Resources.XZR
        Me.RingCoordinateConvention = IREDES.Core.Ring.Transformation.XZR
        RingPreview()
    End Sub

    Private Sub YZRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles YZRRadioButton.CheckedChanged
        CSPictureBox.Image = My.Resources.Resources.YZR
        Me.RingCoordinateConvention = IREDES.Core.Ring.Transformation.YZR
        RingPreview()
    End Sub

    Private Sub ZYRRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ZYRRadioButton.CheckedChanged
        CSPictureBox.Image = My.Resources.Resources.ZYR
        Me.RingCoordinateConvention = IREDES.Core.Ring.Transformation.ZYR
        RingPreview()
    End Sub

#End Region

#Region " CheckBox events "

    Private Sub IncludeNAVHolesCheckbox_CheckedChanged(sender As Object, e As EventArgs) Handles IncludeNAVHolesCheckbox.CheckedChanged
        Me.IncludeNAVHoles = IncludeNAVHolesCheckbox.Checked
    End Sub

#End Region

#Region " ComboBox events "

    Private Sub NAVHolesOriginDropdown_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NAVHolesOriginDropdown.SelectedIndexChanged
        ' Stored as the raw index, so no selection gives -1.
        Me.NAVHoleOrigin = NAVHolesOriginDropdown.SelectedIndex
    End Sub

#End Region

#Region " NumericUpDown events "

    Private Sub NAVHoleDiameterTextbox_ValueChanged(sender As Object, e As EventArgs) Handles NAVHoleDiameterTextbox.ValueChanged
        ' Value is a Decimal, taken as the control's clamped value.
        Me.NAVHoleDiameter = NAVHoleDiameterTextbox.Value
    End Sub

#End Region

#Region " Textbox events "

    ''' <summary>
    ''' Stores the Backsight Label
    ''' </summary>
    Private Sub BackSightLabelTextbox_TextChanged(sender As Object, e As EventArgs) Handles BackSightLabelTextbox.TextChanged
        Me.BackNAVPointLabel = BackSightLabelTextbox.Text
    End Sub

    ''' <summary>
    ''' Stores the FrontSite Label
    ''' </summary>
    Private Sub FrontSiteLabelTextbox_TextChanged(sender As Object, e As EventArgs) Handles FrontSiteLabelTextbox.TextChanged
        Me.FrontNAVPointLabel = FrontSiteLabelTextbox.Text
    End Sub

    ''' <summary>
    ''' Stores the NAV Label
    ''' </summary>
    Private Sub NAVRefLabelTextbox_TextChanged(sender As Object, e As EventArgs) Handles NAVRefLabelTextbox.TextChanged
        ' The NAV reference text box feeds the Left point label.
        Me.LeftNAVPointLabel = NAVRefLabelTextbox.Text
    End Sub

    ''' <summary>
    ''' Stores the NAV Grade Label
    ''' </summary>
    Private Sub NAVGradeLabelTextbox_TextChanged(sender As Object, e As EventArgs) Handles NAVGradeLabelTextbox.TextChanged
        ' The NAV grade text box feeds the Right point label.
        Me.RightNAVPointLabel = NAVGradeLabelTextbox.Text
    End Sub

#End Region

    ''' <summary>
    ''' Builds a two-level tree: stope nodes whose children are ring nodes, each Tag holding the
    ''' object. checkRingTreeNode relies on this shape to read a ring's Stope from its parent.
    ''' Existing nodes are not cleared, so a second call appends duplicates. A null or empty stope
    ''' list leaves the tree untouched.
    ''' </summary>
    Private Sub LoadStopeRings()
        If Me.allStopes Is Nothing OrElse Me.allStopes.Count = 0 Then
            Exit Sub
        End If
        RingTreeView.BeginUpdate()
        Try
            For Each stopeItem As Stope In Me.allStopes
                Dim stopeNode As New TreeNode
                stopeNode.Text = stopeItem.Name
                stopeNode.Tag = stopeItem
                For Each ringItem As Ring In stopeItem.Rings
                    Dim ringNode As New TreeNode
                    ringNode.Text = ringItem.Name
                    ringNode.Tag = ringItem
                    stopeNode.Nodes.Add(ringNode)
                Next
                RingTreeView.Nodes.Add(stopeNode)
            Next
            RingTreeView.ExpandAll()
        Finally
            ' EndUpdate sits in Finally so the tree repaints even if adding a node throws.
            RingTreeView.EndUpdate()
        End Try
    End Sub

    Private Function newFileNamePrev(stp As Stope, rng As Ring) As FileNamePreview
        ' Prefix and suffix are read from the text boxes at call time, so each preview reflects
        ' the text current when its node was checked.
        Return New FileNamePreview(stp, rng, Me.PrefixWithStopeName) With {
        .Prefix = PrefixTextBox.Text,
        .Suffix = SuffixTextBox.Text
        }
    End Function


    Private Sub onRingTreeView_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles RingTreeView.AfterCheck
        ' Setting Checked on child or parent nodes inside checkRingTreeNode raises AfterCheck
        ' again. This flag swallows those nested events, so the recursion is driven only by the
        ' explicit call below.
        If isCheckingRingNodes Then
            Return
        End If
        Try
            isCheckingRingNodes = True
            checkRingTreeNode(e.Node, e.Node.Checked)
            UpdateOKButtonState()
        Finally
            ' Reset in Finally so a failure while checking does not leave the tree ignoring all
            ' later clicks.
            isCheckingRingNodes = False
        End Try

    End Sub
    Private Sub checkRingTreeNode(rn As TreeNode, check As Boolean)

        If rn Is Nothing Then
            Exit Sub
        End If

        If TypeOf rn.Tag Is Ring Then
            Dim nodeRing As Ring = rn.Tag
            ' rn.Parent.Tag is taken as the Stope, which holds for trees built by LoadStopeRings.
            Dim prv = newFileNamePrev(rn.Parent.Tag, nodeRing)
            ' The ring takes its stope's drill convention, so the stope's Drill must already be
            ' set.
            prv.Ring.TransformationType = prv.Stope.Drill.RingCoordinateConvention
            If rn.Checked Then
                ' Contains and Remove compare this freshly built preview with stored ones, so
                ' whether they match depends on how FileNamePreview defines equality.
                If Not SelectedRings.Contains(prv) Then
                    SelectedRings.Add(prv)
                End If
            Else
                If SelectedRings.Contains(prv) Then
                    SelectedRings.Remove(prv)
                End If
            End If
        End If

        ' Leaf branch. A ring node, or a stope without rings, rebinds the preview grid and stops
        ' recursing.
        If rn.Nodes Is Nothing Or rn.Nodes.Count = 0 Then
            OutputPreviewGridControl.DataSource = SelectedRings
            If rn.Parent IsNot Nothing Then
                Dim all As Boolean = True
                ' If every sibling is now checked, the parent is checked too. For example, with
                ' rings A and B, checking A then B marks the stope after B. Unchecking a ring
                ' never unchecks its stope.
                For Each tnd As TreeNode In rn.Parent.Nodes
                    If tnd.Checked = False Then
                        all = False

                        Exit For
                    End If
                Next

                If all Then
                    rn.Parent.Checked = True
                End If
            End If
            Return
        End If

        For Each tnd As TreeNode In rn.Nodes
            ' Children are set first, so their rn.Checked agrees with the check argument when the
            ' recursive call reads it.
            tnd.Checked = check
            checkRingTreeNode(tnd, check)
        Next


    End Sub

    Private Sub CreateDrillDataGridControl()

        Dim gc As Stroma.Grid.GridControl

        ' A new list replaces any earlier selection, so previously checked rings are dropped from
        ' the preview.
        SelectedRings = New BindingList(Of FileNamePreview)

        gc = OutputPreviewGridControl
        gc.AddBindingColumn(My.Resources.UI_Strings.str_Stope, FileNamePreview.PI_STOPENAME, False, False, StringAlignment.Center, StringAlignment.Near)
        ' Only the file-name column is editable, letting the user rename outputs in place.
        gc.AddBindingColumn(My.Resources.UI_Strings.str_File_Name, FileNamePreview.PI_NAME, True, True, StringAlignment.Center, StringAlignment.Near)

        gc = DrillDataGridControl

        gc.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Stope) With {
            .AllowEdit = False})
        ' Column order matters: SaveDrillDatum reads manufacturer from cell 1 and model from cell
        ' 2.
        gc.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Drill_Manufacturer) With {
            .AllowEdit = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells})
        gc.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Drill_Model) With {
            .AllowEdit = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells})

        ' allStopes is not null-checked here, unlike in LoadStopeRings.
        For Each s In allStopes
            gc.Rows.Add(New RingGridRow(s))
        Next

        gc = Nothing

    End Sub

    ''' <summary>
    ''' Each stope gets a brand-new Drill built from the grid cells. A SelectedDrill captured
    ''' earlier is then no longer any stope's Drill, so RingPreview's reference match finds nothing
    ''' until a row is selected again.
    ''' </summary>
    Private Sub SaveDrillDatum()

        For Each x In DrillDataGridControl.Rows
            Dim row As RingGridRow = TryCast(x, RingGridRow)
            If row IsNot Nothing Then
                row.Stope.Drill = New Drill(row.Cells(1).FormattedValue, row.Cells(2).FormattedValue)
            End If
        Next
    End Sub

    Private Sub onDrillDataGrid_SelectionChanged(sender As Object, e As EventArgs) Handles DrillDataGridControl.SelectionChanged
        Dim i As RingGridRow
        If DrillDataGridControl.SelectedElements.Count > 0 Then
            ' Only the first selected element counts, and non-RingGridRow elements are ignored.
            i = TryCast(DrillDataGridControl.SelectedElements(0), RingGridRow)
            If i IsNot Nothing Then
                SelectedDrill = i.Stope.Drill
                ' The stored convention goes to SelectTransformation2, so the option controls show
                ' the selected drill's value.
                SelectTransformation2(SelectedDrill.RingCoordinateConvention)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enable the OK button when an output folder is selected and something is selected.
    ''' </summary>
    Private Sub UpdateOKButtonState()
        ' Directory.Exists returns False for empty or malformed paths, so an unset folder keeps OK
        ' disabled.
        Me.OKButton.Enabled = Directory.Exists(Me.OutputFolderTextBox.Text) AndAlso SelectedRings.Count > 0
    End Sub

    ''' <summary>
    ''' Gets if the Label is placed at the HoleLine or Row.Start.
    ''' </summary>
    Private Function HoleLabelsAtStop() As Boolean
        ' Only an enum value of 1 means labels at the stop; any other value returns False.
        If Convert.ToInt32(Me.cmbHoleLineStart.SelectedEnumValue) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function GetOptionDataFromDialog() As DRPlan.sSiteOptionData
        ' Copies the five site text boxes as-is, so empty strings pass through unvalidated.
        Dim opt As New DRPlan.sSiteOptionData()
        opt.SiteName = txtSite.Text
        opt.AreaName = txtArea.Text
        opt.DriftName = txtDrift.Text
        opt.LevelName = txtLevel.Text
        opt.StopeName = txtStope.Text
        Return opt
    End Function

    ''' <summary>
    ''' Move Elements of Output Options in settings group
    ''' </summary>
    Private Sub MoveSettingElementsX(horiz As Integer)
        ' horiz is a pixel offset; a negative value moves the label and all six radio buttons
        ' left.
        Label7.Location = New Point(Label7.Location.X + horiz, Label7.Location.Y)

        For Each r As RadioButton In {XYRRadioButton, YXRRadioButton, ZXRRadioButton, XZRRadioButton, YZRRadioButton, ZYRRadioButton}
            Dim x As Control = CType(r, Control)
            x.Location = New Point(x.Location.X + horiz, x.Location.Y)
        Next
    End Sub

    ''' <summary>
    ''' Moves elements of Output Options in SiteInfo Group
    ''' </summary>
    Private Sub MoveSiteInfoElementsX(horiz As Integer)
        ' Only X is shifted. Y is copied from ReferenceLineOriginRadioButton so both buttons sit
        ' on one row.
        DrillPivotOriginRadioButton.Location = New Point(DrillPivotOriginRadioButton.Location.X + horiz, ReferenceLineOriginRadioButton.Location.Y)
    End Sub

    Private Sub MoveSiteInfoElementsY(horiz As Integer, vert As Integer)
        ' horiz applies only to the drift and stope boxes; vert applies to the controls below
        ' them.
        txtDrift.Location = New Point(txtDrift.Location.X + horiz, txtDrift.Location.Y)
        txtStope.Location = New Point(txtStope.Location.X + horiz, txtStope.Location.Y)
        ckbIncludeSurveyed.Location = New Point(ckbIncludeSurveyed.Location.X, ckbIncludeSurveyed.Location.Y + vert)
        SeparateSlotsCheckBox.Location = New Point(SeparateSlotsCheckBox.Location.X, SeparateSlotsCheckBox.Location.Y + vert)
        ConvertToImperialCheckBox.Location = New Point(ConvertToImperialCheckBox.Location.X, ConvertToImperialCheckBox.Location.Y + vert)
        ' The button is placed under the reference-line button rather than shifted from its own
        ' spot. For example, reference at (10,40) with vert 25 gives (10,65).
        DrillPivotOriginRadioButton.Location = New Point(ReferenceLineOriginRadioButton.Location.X, ReferenceLineOriginRadioButton.Location.Y + vert)
        lblHoleStart.Location = New Point(lblHoleStart.Location.X, lblHoleStart.Location.Y + vert)
        cmbHoleLineStart.Location = New Point(cmbHoleLineStart.Location.X, cmbHoleLineStart.Location.Y + vert)
    End Sub

    ''' <summary>
    ''' Updates the Ring Coordinate Convention.
    ''' </summary>
    Private Sub RingPreview()

        ' Nothing happens until a drill row has been selected and the selection list exists.
        If SelectedRings Is Nothing OrElse SelectedDrill Is Nothing Then
            Exit Sub
        End If
        SelectedDrill.RingCoordinateConvention = RingCoordinateConvention

        For Each preview In SelectedRings
            ' The test is by reference, so only previews whose stope shares this exact Drill
            ' object are restamped. If two stopes share one Drill, both change.
            If preview.Stope.Drill Is SelectedDrill Then
                preview.Ring.TransformationType = SelectedDrill.RingCoordinateConvention
            End If
        Next

    End Sub

End Class
End Namespace
