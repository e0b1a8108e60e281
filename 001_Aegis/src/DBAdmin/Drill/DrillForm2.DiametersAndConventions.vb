' Lets the user edit a drill rig's bit hole diameters in a grid and choose, add, edit or delete
' the rig's rotation and dump angular conventions. Each convention kind follows the same cycle: a
' button handler calls a handling routine, which edits a clone in the AngularConvention dialog.
' The result is written both to m_DrillRig and to the matching list on _global, and the combo box
' is then rebuilt from those two sources. The bit diameter grid is rebuilt from the rig's
' AvailableHoleDiameters list and re-sorted after every add, remove or click.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.UI.Controls
Imports CalteNor
Imports UUBase.Common.Classes
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports Aegis.DBAdmin.Helper

Namespace DBAdmin.Drill

Partial Public Class DrillForm2
    Inherits ChildFormSuperClass
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit, ITabbedDocument, INotifyPropertyChanged

#Region "Fields"

    ''' <summary>
    ''' Rig whose conventions the convention regions read and replace; the combo loaders also use it
    ''' to add and select a convention that is absent from the global lists.
    ''' </summary>
    Private m_DrillRig As UUBase.Common.Core.DrillRig

#End Region


#Region "Bit Diameters"

    ''' <summary>
    ''' Exposed through ITabbedDocument.
    ''' </summary>
    Public Property GridControl As Stroma.Grid.GridControl Implements ITabbedDocument.GridControl

    ''' <summary>
    ''' Builds the bit diameter grid's two unit-aware columns, each 150 wide, with centred headers
    ''' and far-aligned cells. Hole diameter converts between thirty-seconds and millimetres. Time
    ''' per length is shown as minutes per metre or per foot. Both are rounded to the nearest tenth.
    ''' </summary>
    Private Sub InitializeGridControl()
        Dim width As Integer
        width = 150

        Dim headerAlignment As StringAlignment = StringAlignment.Center
        Dim cellAlignment As StringAlignment = StringAlignment.Far

        With BitDiameterGridControl
            .AddUnitBindingColumn(My.Resources.UI_Strings.str_Hole_Diameter, NameOf(DrillRigHoleDiameter.HoleDiameter), UUBase.Common.Math.Rounding.GetRoundingToNearestTenth, New UUBase.Common.Math.Units.LengthConverter(Length.Unit.ThirtySecond, Length.Unit.Millimeter), True, False, headerAlignment, cellAlignment)
            .AdjustColumnWidth(NameOf(DrillRigHoleDiameter.HoleDiameter), width)

            .AddUnitBindingColumn(My.Resources.UI_Strings.str_Time_per_Length, NameOf(DrillRigHoleDiameter.TimePerLength), UUBase.Common.Math.Rounding.GetRoundingToNearestTenth, New UUBase.Common.Math.Units.FixedUnitPerLengthConverter(My.Resources.UI_Strings.str_minute, Length.Unit.Meter, Length.Unit.Foot), True, True, headerAlignment, cellAlignment)
            .AdjustColumnWidth(NameOf(DrillRigHoleDiameter.TimePerLength), width)
        End With
    End Sub

    ''' <summary>
    ''' Runs as the context menu opens, so Delete is offered only when at least one grid row is
    ''' selected.
    ''' </summary>
    Private Sub BitDiameterGridContextMenu_Popup(ByVal sender As Object, ByVal e As CancelEventArgs) Handles DiametersContextMenuStrip.Opening
        Dim popupMenuEnable = BitDiameterGridControl.SelectedElementsCount() > 0
        Me.DeleteToolStripMenuItem.Enabled = popupMenuEnable
    End Sub

    Private Sub AddNewBitDiameterButton_Click(sender As Object, e As EventArgs) Handles AddBitDiameterButton.Click
        AddNewBitDiameter()
    End Sub

    Private Sub RemoveSelectedBitDiameterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSelectedBitDiameterButton.Click
        RemovedSelectedBitDiameters()
    End Sub

    ''' <summary>
    ''' Appends a default-constructed diameter to the rig's list, then refills the grid from that
    ''' list and re-sorts, so the new row appears in sorted position.
    ''' </summary>
    Private Sub AddNewBitDiameter()
        Me.DrillRig.AvailableHoleDiameters.Add(New DrillRigHoleDiameter())
        Common.EnumerableEx.Grid_Refill(Me.BitDiameterGridControl, Me.DrillRig.AvailableHoleDiameters)
        SortGridByDiameter()
    End Sub

    ''' <summary>
    ''' Does nothing on an empty selection. Items are removed from the rig's list, not the grid's
    ''' selection list, so the loop can enumerate the selection while removing. Each selected
    ''' element must be a DrillRigHoleDiameter or the cast fails.
    ''' </summary>
    Private Sub RemovedSelectedBitDiameters()
        If Me.BitDiameterGridControl.SelectedElements.Count <> 0 Then
            Dim selectedElements As List(Of Object) = Me.BitDiameterGridControl.SelectedElements
            For Each e As DrillRigHoleDiameter In selectedElements
                Me.DrillRig.AvailableHoleDiameters.Remove(e)
            Next
            Common.EnumerableEx.Grid_Refill(Me.BitDiameterGridControl, Me.DrillRig.AvailableHoleDiameters)
            SortGridByDiameter()
        End If
    End Sub

    ''' <summary>
    ''' Re-sorts on every click, so edited diameters are put back in order.
    ''' </summary>
    Private Sub BitDiameterGrid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BitDiameterGridControl.MouseClick
        SortGridByDiameter()
    End Sub

#End Region

#Region "Rotation Conventions"

    ''' <summary>
    ''' Rebuilds the dump combo from _global.DumpConventions plus the rig's current convention when
    ''' that one is not already in the global list. Nulls are dropped and entries are sorted by
    ''' their ToString text. Edit and Delete start disabled on every reload.
    ''' </summary>
    Private Sub LoadDumpConventionComboBox()
        ' Clears the old binding first so the new list replaces it.
        Me.DumpConventionCombobox.DataSource = Nothing

        Me.EditDumpButton.Enabled = False
        Me.DeleteDumpButton.Enabled = False

        Dim conventions As List(Of AngularConverter) = New List(Of AngularConverter)()
        conventions.AddRange(_global.DumpConventions)
        If Me.m_DrillRig.DumpAngularConvention IsNot Nothing Then
            If conventions.Contains(Me.m_DrillRig.DumpAngularConvention) = False Then
                conventions.Add(Me.m_DrillRig.DumpAngularConvention)
            End If
        End If

        ' Wraps each converter so the combo shows its text while SelectedValue returns the
        ' converter itself.
        Dim convertersForBinding As IEnumerable(Of ComboBoxDataView(Of AngularConverter)) =
            (From e In conventions
             Where e IsNot Nothing
             Order By e.ToString()
             Select New ComboBoxDataView(Of AngularConverter) With {.Display = e.ToString(), .Value = e})

        Me.DumpConventionCombobox.DisplayMember = "Display"
        Me.DumpConventionCombobox.ValueMember = "Value"
        Me.DumpConventionCombobox.EnableResizableDropDown = True
        Me.DumpConventionCombobox.DataSource = convertersForBinding.ToList
        Me.DumpConventionCombobox.AdjustDropDownWidth()
        ' Selects the rig's convention, which the list is guaranteed to contain because of the
        ' merge above, and applies its characteristics. With no convention set, nothing is
        ' selected.
        If Me.m_DrillRig.DumpAngularConvention IsNot Nothing Then
            Me.DumpConventionCombobox.SelectedValue = Me.m_DrillRig.DumpAngularConvention
            SetAngularIsCharacteristic(Me.m_DrillRig.DumpAngularConvention)
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild as the dump loader, applied to _global.RotationConventions and the rig's
    ''' rotation convention.
    ''' </summary>
    Private Sub LoadRotationConventionComboBox()
        Me.RotationConventionCombobox.DataSource = Nothing

        Me.EditRotationButton.Enabled = False
        Me.DeleteRotationButton.Enabled = False

        Dim conventions As List(Of AngularConverter) = New List(Of AngularConverter)()
        conventions.AddRange(_global.RotationConventions)
        ' The empty branch means a rig without a rotation convention adds nothing to the list.
        If Me.m_DrillRig.RotationAngularConvention Is Nothing Then

        Else
            If conventions.Contains(Me.m_DrillRig.RotationAngularConvention) = False Then
                conventions.Add(Me.m_DrillRig.RotationAngularConvention)
            End If
        End If

        Dim convertersForBinding As IEnumerable(Of ComboBoxDataView(Of AngularConverter)) =
            (From e In conventions
             Where e IsNot Nothing
             Order By e.ToString()
             Select New ComboBoxDataView(Of AngularConverter) With {.Display = e.ToString(), .Value = e})

        Me.RotationConventionCombobox.DisplayMember = "Display"
        Me.RotationConventionCombobox.ValueMember = "Value"
        Me.RotationConventionCombobox.EnableResizableDropDown = True
        Me.RotationConventionCombobox.DataSource = convertersForBinding.ToList
        Me.RotationConventionCombobox.AdjustDropDownWidth()
        If Me.m_DrillRig.RotationAngularConvention IsNot Nothing Then
            Me.RotationConventionCombobox.SelectedValue = Me.m_DrillRig.RotationAngularConvention
            SetRotationAngularIsCharacteristic(Me.m_DrillRig.RotationAngularConvention)
        End If
    End Sub

#End Region

#Region "Dialog Buttons"

    Private Sub Ok(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Buttons"

    Private Sub AddRotation(ByVal sender As Object, ByVal e As EventArgs) Handles AddNewRotationButton.Click
        AddNewRotationConvention()
    End Sub

    Private Sub EditRotation(ByVal sender As Object, ByVal e As EventArgs) Handles EditRotationButton.Click
        EditRotationConvention()
    End Sub

    ''' <summary>
    ''' Removes the selected convention from the global list and falls back to the first remaining
    ''' one. For example, with [A, B] and A deleted, the rig gets B. If the list becomes empty, the
    ''' rig gets Nothing and the reloaded combo has no selection.
    ''' </summary>
    Private Sub DeleteRotation(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteRotationButton.Click
        Dim rot As AngularConverter
        If Me.RotationConventionCombobox.SelectedValue IsNot Nothing Then
            rot = CType(Me.RotationConventionCombobox.SelectedValue, AngularConverter)

            _global.RotationConventions.Remove(rot)
            If _global.RotationConventions.Count > 0 Then
                Me.m_DrillRig.RotationAngularConvention = _global.RotationConventions.First
            Else
                Me.m_DrillRig.RotationAngularConvention = Nothing
            End If

            LoadRotationConventionComboBox()
        End If
    End Sub

#End Region

#Region "Rotation Convention Handling"

    ''' <summary>
    ''' Starts from a clone of the rig's rotation convention, or from entry 4 of the defaults when
    ''' the rig has none. The clone is renamed, so editing never changes the rig's object.
    ''' </summary>
    Private Sub AddNewRotationConvention()
        Dim baseConvention As AngularConverter = Nothing
        If Me.m_DrillRig.RotationAngularConvention IsNot Nothing Then
            baseConvention = Me.m_DrillRig.RotationAngularConvention.Clone
        Else
            baseConvention = AngularConverter.GetDefaultRotationConventions()(4)
        End If

        baseConvention.Id = My.Resources.UI_Strings.str_New_Rotation_Convention
        ' Nothing here means the dialog was cancelled or the user returned the renamed clone
        ' unchanged.
        Dim newConvention As AngularConverter = ShowAngularConventionForm(baseConvention, AngularConvention.ConventionNotation.Rotation)

        If newConvention IsNot Nothing Then
            ' A result equal to the current convention is ignored, so nothing is added twice.
            If newConvention.Equals(Me.m_DrillRig.RotationAngularConvention) = False Then
                ' Removes any global entry that compares equal to the base before the new one is
                ' added.
                If _global.RotationConventions.Contains(baseConvention) Then
                    _global.RotationConventions.Remove(baseConvention)
                End If

                Me.m_DrillRig.RotationAngularConvention = newConvention
                _global.RotationConventions.Add(Me.m_DrillRig.RotationAngularConvention)
                LoadRotationConventionComboBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the rig has no rotation convention, the dialog helper returns Nothing and nothing
    ''' changes. Otherwise the old entry in the global list is swapped for the edited one, so the
    ''' list keeps a single copy.
    ''' </summary>
    Private Sub EditRotationConvention()
        Dim selectedConversion As AngularConverter = ShowAngularConventionForm(Me.m_DrillRig.RotationAngularConvention, AngularConvention.ConventionNotation.Rotation)
        If selectedConversion IsNot Nothing Then
            If selectedConversion.Equals(Me.m_DrillRig.RotationAngularConvention) = False Then
                _global.RotationConventions.Remove(Me.m_DrillRig.RotationAngularConvention)
                Me.m_DrillRig.RotationAngularConvention = selectedConversion
                _global.RotationConventions.Add(Me.m_DrillRig.RotationAngularConvention)
                LoadRotationConventionComboBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the convention dialog modally over this form, working on a clone so the caller's
    ''' converter stays untouched if the dialog is cancelled. Returns Nothing for a null input, for
    ''' a cancel, or for a result equal to the input. Callers therefore treat Nothing as "no
    ''' change".
    ''' </summary>
    Private Function ShowAngularConventionForm(ByVal converter As AngularConverter, ByVal notation As AngularConvention.ConventionNotation) As AngularConverter
        Dim result As AngularConverter = Nothing
        If converter IsNot Nothing Then
            Using frm As New AngularConvention(_global, converter.Clone(), notation)
                frm.StartPosition = FormStartPosition.CenterParent
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    If frm.CurrentAngularConvention.Equals(converter) = False Then
                        result = frm.CurrentAngularConvention
                    End If
                End If
            End Using
        End If
        Return result
    End Function

    ''' <summary>
    ''' Makes the committed combo choice the rig's rotation convention and applies its
    ''' characteristics. A null selected item is ignored.
    ''' </summary>
    Private Sub RotationConventionSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RotationConventionCombobox.SelectionChangeCommitted
        Dim rotationConvention As AngularConverter
        If Me.RotationConventionCombobox.SelectedItem IsNot Nothing Then
            rotationConvention = CType(RotationConventionCombobox.SelectedValue, AngularConverter)
            m_DrillRig.RotationAngularConvention = rotationConvention
            SetRotationAngularIsCharacteristic(rotationConvention)
        End If
    End Sub

#End Region

#Region "Dump Conventions Buttons"

    Private Sub AddDump(ByVal sender As Object, ByVal e As EventArgs) Handles AddNewDumpButton.Click
        AddNewDumpConvention()
    End Sub

    Private Sub EditDump(ByVal sender As Object, ByVal e As EventArgs) Handles EditDumpButton.Click
        EditDumpConvention()
    End Sub

    ''' <summary>
    ''' Mirrors DeleteRotation for dump conventions: remove the selected one, fall back to the first
    ''' remaining or Nothing, then rebuild the combo.
    ''' </summary>
    Private Sub DeleteDump(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteDumpButton.Click
        Dim dump As AngularConverter
        If Me.DumpConventionCombobox.SelectedItem IsNot Nothing Then
            dump = CType(Me.DumpConventionCombobox.SelectedValue, AngularConverter)
            _global.DumpConventions.Remove(dump)

            If _global.DumpConventions.Count > 0 Then
                Me.m_DrillRig.DumpAngularConvention = _global.DumpConventions.First
            Else
                Me.m_DrillRig.DumpAngularConvention = Nothing
            End If

            LoadDumpConventionComboBox()
        End If
    End Sub

#End Region

#Region "Dump Convention Handling"

    ''' <summary>
    ''' Mirrors AddNewRotationConvention. The base is a clone of the rig's dump convention, or entry
    ''' 1 of the default dump conventions.
    ''' </summary>
    Private Sub AddNewDumpConvention()
        Dim baseConvention As AngularConverter = Nothing
        If Me.m_DrillRig.DumpAngularConvention IsNot Nothing Then
            baseConvention = Me.m_DrillRig.DumpAngularConvention.Clone()
        Else
            baseConvention = AngularConverter.GetDefaultDumpConventions()(1)
        End If

        baseConvention.Id = My.Resources.UI_Strings.str_New_Dump_Convention
        Dim newConvention As AngularConverter = ShowAngularConventionForm(baseConvention, AngularConvention.ConventionNotation.Dump)
        If newConvention IsNot Nothing Then
            ' Skips the update when the dialog result equals the rig's current dump convention.
            If newConvention.Equals(Me.m_DrillRig.DumpAngularConvention) = False Then
                If _global.DumpConventions.Contains(baseConvention) Then
                    _global.DumpConventions.Remove(baseConvention)
                End If

                Me.m_DrillRig.DumpAngularConvention = newConvention
                _global.DumpConventions.Add(Me.m_DrillRig.DumpAngularConvention)
                LoadDumpConventionComboBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors EditRotationConvention. The edited dump convention replaces the old one both on the
    ''' rig and in the global list, and then the combo is reloaded.
    ''' </summary>
    Private Sub EditDumpConvention()
        Dim selectedConversion As AngularConverter = ShowAngularConventionForm(Me.m_DrillRig.DumpAngularConvention, AngularConvention.ConventionNotation.Dump)
        If selectedConversion IsNot Nothing Then
            If selectedConversion.Equals(Me.m_DrillRig.DumpAngularConvention) = False Then
                _global.DumpConventions.Remove(Me.m_DrillRig.DumpAngularConvention)
                Me.m_DrillRig.DumpAngularConvention = selectedConversion
                _global.DumpConventions.Add(Me.m_DrillRig.DumpAngularConvention)
                LoadDumpConventionComboBox()
            End If
        End If
    End Sub

#End Region


End Class
End Namespace
