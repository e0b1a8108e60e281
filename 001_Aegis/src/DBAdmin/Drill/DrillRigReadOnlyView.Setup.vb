' Shows one DrillRig in a read-only window. The constructor stores the settings and the rig, takes
' the unit flag from the active project's Metric setting, and then calls Setup. Setup configures
' the length text boxes, copies the rig's values and conventions into the controls, and builds the
' hole-diameter grid and the fixed-pivot grid. The rotation and dump buttons open either an
' editing dialog or a non-editable viewer, depending on EnableConventionForProperties. The other
' buttons add the rig to the active repository or close the window with OK.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.BindingComponents

Namespace DBAdmin.Drill
''' <summary>
''' This view provides a read-only user interface for DrillRigs in the database.
''' </summary>
Partial Public Class DrillRigReadOnlyView
    Inherits ChildFormSuperClass
    Implements IBaseOrTargetUnit

    ''' <summary>
    ''' Backing field for EnableConventionForProperties. It stays False until set, so by default the
    ''' convention buttons open the non-editable viewer.
    ''' </summary>
    Private _enableConventionForProperties As Boolean

    ''' <summary>The columns of the fixed pivots' grid, in the designer's order.</summary>
    Private Enum PivotPointGridColumns
        ''' <summary>
        ''' The members are used as column indexes 0, 1 and 2 into the pivot grid's Columns, so
        ''' their order must match the designer's column order.
        ''' </summary>
        DistanceFromFrontAlongX
        DistanceFromCenterAlongY
        MaximumHoleCount
    End Enum

    ''' <summary>
    ''' Shows the drill rig, read-only, with the button that adds it to the database.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal rig As DrillRig)
        InitializeComponent()
        ' This order matters: _global must be set before its ActiveProject is read below, and
        ' Setup must run last because it reads DisplayBaseUnits and DrillRig.
        _global = globalSettings
        DrillRig = rig
        DisplayBaseUnits = _global.ActiveProject.Metric
        Setup()
    End Sub

    ''' <summary>
    ''' This is the primary data object of this view.
    ''' </summary>
    Public Property DrillRig As DrillRig

    ''' <summary>
    ''' The shown code reads this flag only during Setup, so changing it afterwards does not
    ''' reconvert values that are already displayed.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits

    ''' <summary>
    ''' This flag is read only when the rotation or dump button is clicked, so setting it any time
    ''' before a click takes effect.
    ''' </summary>
    Public WriteOnly Property EnableConventionForProperties As Boolean
        Set(value As Boolean)
            If value <> _enableConventionForProperties Then
                _enableConventionForProperties = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This runs from the constructor. The grid steps add columns and rows without clearing them,
    ''' so each call appends to what is already there.
    ''' </summary>
    Public Sub Setup()

        ' This array holds only the length boxes. The dump and rotation angle boxes get angular
        ' conventions instead, and the ID and carousel boxes take integers.
        Dim relevantTextBoxes() As UnitNumericDisplayTextbox = {RigRightWallOffsetTextbox, RigLeftWallOffsetTextbox, RigPivotPointHeightTextbox, MaximumHoleLengthTextbox, RigHeightTextbox, RigWidthTextbox, RigLengthTextBox, RigPivotPointDistanceUnitNumericDisplayTextbox, NeutralPivotOffsetDistanceTextbox, RodLengthTextbox, MastPivotOffsetTextbox, MastRockDrillLengthTextbox, MastWidthTextbox, MastLengthTextbox}
        Dim heighRounding As UUBase.Common.Math.Rounding = UUBase.Common.Math.Rounding.GetRoundingToNearestThousandth

        ' Each length box gets its own foot/meter converter and thousandth rounding, so 3.14159
        ' displays as 3.142. It also gets the view's unit flag, and all of this is set before any
        ' value is assigned.
        For Each readJustTextbox In relevantTextBoxes
            readJustTextbox.Units = New LengthConverter(Length.Unit.Foot, Length.Unit.Meter)
            readJustTextbox.RoundingProvider = heighRounding
            readJustTextbox.DisplayBaseUnits = Me.DisplayBaseUnits
        Next

        ' With no rig, only the unit setup above happens, and both grids are left without columns
        ' or rows.
        If Me.DrillRig IsNot Nothing Then

            ' fill main info
            Me.IDTextBox.IntegerValue = Me.DrillRig.DrillRigID
            Me.RigNameTextbox.Text = Me.DrillRig.Name
            Me.RigManufacturerTextbox.Text = Me.DrillRig.Manufacturer
            Me.CommentsTextbox.Text = Me.DrillRig.Comments

            Me.RigRightWallOffsetTextbox.Value = Me.DrillRig.RightWallOffset
            Me.RigLeftWallOffsetTextbox.Value = Me.DrillRig.LeftWallOffset
            Me.RigPivotPointHeightTextbox.Value = Me.DrillRig.PivotPointHeight
            Me.NeutralPivotOffsetDistanceTextbox.Value = Me.DrillRig.PivotPointHeight

            ' Fill Dimensions (limits tab)
            Me.MaximumHoleLengthTextbox.Value = Me.DrillRig.MaximumHoleLength
            Me.RigHeightTextbox.Value = Me.DrillRig.Height
            Me.RigWidthTextbox.Value = Me.DrillRig.Width
            Me.RigLengthTextBox.Value = Me.DrillRig.Length
            Me.RigPivotPointDistanceUnitNumericDisplayTextbox.Value = Me.DrillRig.PivotPlaneDistance

            ' added 5/3/2016
            Me.DumpBackwardLimitTextbox.Value = Me.DrillRig.DumpBackLimit
            Me.DumpForwardLimitTextbox.Value = Me.DrillRig.DumpForwardLimit
            Me.RotationLeftAngleLimitTextbox.Value = Me.DrillRig.LeftRotationAngleLimit
            Me.RotationRightAngleLimitTextbox.Value = Me.DrillRig.RightRotationAngleLimit

            ' added 12/28/2022
            Me.RodLengthTextbox.Value = Me.DrillRig.RodLength

            Me.RodCarouselCapacityTextbox.IntegerValue = Me.DrillRig.RodCarouselCapacity
            Me.MastPivotOffsetTextbox.Value = Me.DrillRig.MastPivotOffset
            Me.MastRockDrillLengthTextbox.Value = Me.DrillRig.MastRockDrillLength
            Me.MastWidthTextbox.Value = Me.DrillRig.MastWidth

            ' added 12/28/2022 - forgot to fill this out on tab 3
            Me.MastLengthTextbox.Value = Me.DrillRig.MastLength

            ' The window caption becomes the rig's name.
            Me.Text = Me.DrillRig.Name

            ' bind rig to ring transformation GUI
            ' this GUI stuff only.  DrillRig does not know about coordinate systems or rigs
            Me.RingCoordinateSystemControl1.SelectedTransformation = Me.DrillRig.IREDESTransformation

            ' Conventions
            Me.DumpBackwardLimitTextbox.AngularConvention = Me.DrillRig.DumpAngularConvention
            ' Both dump boxes share DumpAngularConvention and both rotation boxes share
            ' RotationAngularConvention, so each pair of limits is shown under the same
            ' convention.
            Me.DumpForwardLimitTextbox.AngularConvention = Me.DrillRig.DumpAngularConvention
            Me.RotationLeftAngleLimitTextbox.AngularConvention = Me.DrillRig.RotationAngularConvention
            Me.RotationRightAngleLimitTextbox.AngularConvention = Me.DrillRig.RotationAngularConvention

            Me.RigNameTextbox.AllowNullStrings = False
            ' The group box is checked when IgnoreRotationLimit is False, which inverts the flag.
            Me.ApplyRotationLimitsGroupbox.Checked = Not Me.DrillRig.IgnoreRotationLimit


            ' Either convention may be Nothing. In that case its text box keeps whatever text it
            ' already had.
            If Me.DrillRig.RotationAngularConvention IsNot Nothing Then
                Me.textbox_rotation_convention.Text = Me.DrillRig.RotationAngularConvention.Id
            End If

            If Me.DrillRig.DumpAngularConvention IsNot Nothing Then
                Me.textbox_dump_convention.Text = Me.DrillRig.DumpAngularConvention.Id
            End If

            Me.UseFixedPivotsCheckBox.Checked = Me.DrillRig.UseFixedPivots

            ' The grids are filled last, after DisplayBaseUnits is final, because the diameter
            ' grid copies that flag.
            Me.PopulateBitDiameterTable()
            Me.PopulateFixedPivotPointsTable()

        End If

    End Sub


    ''' <summary>
    ''' Fills the BitDiameterGridControl with data.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateBitDiameterTable()

        ' Both diameter columns get a width of 150 and are centred horizontally and aligned to the
        ' bottom (Far) vertically.
        Dim columnWidth As Integer = 150
        Dim halign As StringAlignment = StringAlignment.Center
        Dim valign As StringAlignment = StringAlignment.Far

        Dim drillRigGridControlBitDiameter As Stroma.Grid.GridControl

        drillRigGridControlBitDiameter = Me.BitDiameterGridControl

        ' The diameter grid follows the same base/target unit choice as the text boxes, and its
        ' primary grid is set to read-only.
        drillRigGridControlBitDiameter.DisplayBaseUnits = Me.DisplayBaseUnits

        drillRigGridControlBitDiameter.ActualGridControl.PrimaryGrid.ReadOnly = True


        ' The diameter column is bound by the name in ColtNames.Diameter, converts between inches
        ' and millimetres, and rounds to tenths.
        drillRigGridControlBitDiameter.AddUnitBindingColumn(My.Resources.UI_Strings.str_Hole_Diameter,
                                                                    DrillRigHoleDiameter.ColtNames.Diameter,
                                                                           UUBase.Common.Math.Rounding.GetRoundingToNearestTenth,
                                                                            New LengthConverter(Length.Unit.Inch, Length.Unit.Millimeter),
                                                                            True,
                                                                        False, halign, valign)
        drillRigGridControlBitDiameter.AdjustColumnWidth(DrillRigHoleDiameter.ColtNames.Diameter, columnWidth)

        ' The time column shows minutes per foot or per metre, depending on the unit flag, rounded
        ' to tenths.
        drillRigGridControlBitDiameter.AddUnitBindingColumn(My.Resources.UI_Strings.str_Time_per_Length,
                                                                    DrillRigHoleDiameter.ColtNames.TimePerLength,
                                                                            UUBase.Common.Math.Rounding.GetRoundingToNearestTenth,
                                                                            New FixedUnitPerLengthConverter(My.Resources.UI_Strings.str_minute, Length.Unit.Foot, Length.Unit.Meter),
                                                                            True,
                                                                        True, halign, valign)
        drillRigGridControlBitDiameter.AdjustColumnWidth(DrillRigHoleDiameter.ColtNames.TimePerLength, columnWidth)

        ' The rows are filled from AvailableHoleDiameters only after both columns exist, so each
        ' value lands in its named column.
        Common.EnumerableEx.Grid_Refill(Me.BitDiameterGridControl, Me.DrillRig.AvailableHoleDiameters)

    End Sub

    ''' <summary>
    ''' Unlike the diameter grid, this grid is unbound. Cells are filled by position, and lengths
    ''' are converted here rather than by a column converter.
    ''' </summary>
    Private Sub PopulateFixedPivotPointsTable()

        If Me.DrillRig IsNot Nothing Then

            ' A Nothing or empty pivot list leaves the grid completely untouched, including its
            ' column styles.
            If Me.DrillRig.FixedPivots IsNot Nothing AndAlso Me.DrillRig.FixedPivots.Count <> 0 Then

                ' NOTE: this is represented by an UNBOUND grid
                Dim pivotGrid As GridPanel
                pivotGrid = Me.FixedPivotGrid.PrimaryGrid
                pivotGrid.ReadOnly = True

                Dim dx As CellVisualStyle = pivotGrid.Columns(PivotPointGridColumns.DistanceFromFrontAlongX).CellStyles.Default
                dx.Alignment = Style.Alignment.MiddleLeft

                Dim dy As CellVisualStyle = pivotGrid.Columns(PivotPointGridColumns.DistanceFromCenterAlongY).CellStyles.Default
                dy.Alignment = Style.Alignment.MiddleLeft

                Dim maximumHoleColumn As GridColumn = pivotGrid.Columns(PivotPointGridColumns.MaximumHoleCount)
                Dim max As CellVisualStyle = maximumHoleColumn.CellStyles.Default
                max.Alignment = Style.Alignment.MiddleLeft

                ' The hole-count column uses a numeric up-down editor limited to 0 through 1000,
                ' with three decimals and a step of 1.
                maximumHoleColumn.EditorType = GetType(Global.DevComponents.DotNetBar.SuperGrid.GridNumericUpDownEditControl)

                Dim editControl As System.Windows.Forms.NumericUpDown = DirectCast(maximumHoleColumn.EditControl, DevComponents.DotNetBar.SuperGrid.GridNumericUpDownEditControl)
                editControl.Minimum = 0
                editControl.Maximum = 1000
                editControl.DecimalPlaces = 3
                editControl.Increment = 1

                Dim pivotConverter As New LengthConverter(Length.Unit.Foot, Length.Unit.Meter)

                ' Each Pivot becomes one row whose cells are, in enum column order, LocalPoint.x,
                ' LocalPoint.y and MaximumHoleCount.
                For Each row As Pivot In Me.DrillRig.FixedPivots
                    Dim width As Double = row.LocalPoint.x
                    Dim pivotLength As Double = row.LocalPoint.y
                    ' We'll have to round them by ourselves.
                    If Me.DisplayBaseUnits = False Then

                        ' The values are converted only when target units are shown. In base
                        ' units, x and y go into the cells unchanged.
                        width = pivotConverter.ConvertFromBase(width)

                        pivotLength = pivotConverter.ConvertFromBase(pivotLength)
                    End If

                    Dim gRow As GridRow = New GridRow(width, pivotLength, row.MaximumHoleCount)

                    pivotGrid.Rows.Add(gRow)
                Next

            End If

        End If

    End Sub

    Private Sub btn_rotation_Click(sender As Object, e As EventArgs) Handles btn_rotation.Click

        ' When editing is enabled, the whole rig is passed so the dialog can change its rotation
        ' convention. The text box is refreshed afterwards to show the new Id.
        If _enableConventionForProperties Then

            Dim angleConventionForm As ChangeDrillsAngularConvention

            Try

                angleConventionForm = New ChangeDrillsAngularConvention(_global, Me.DrillRig, ChangeDrillsAngularConvention.ConventionNotation.Rotation)
                angleConventionForm.ShowDialog(Me)

            Finally

                ' Finally disposes the dialog even if constructing or showing it throws.
                If angleConventionForm IsNot Nothing Then

                    angleConventionForm.Dispose()

                End If

            End Try

            If Me.DrillRig.RotationAngularConvention IsNot Nothing Then
                Me.textbox_rotation_convention.Text = Me.DrillRig.RotationAngularConvention.Id
            End If

        Else

            ' When editing is off, only the current convention is passed, the viewer is centred on
            ' this window and locked, and nothing here is refreshed afterwards.
            Dim aConventionForm As DBAdmin.Helper.AngularConvention

            Try

                aConventionForm = New DBAdmin.Helper.AngularConvention(_global, Me.DrillRig.RotationAngularConvention, DBAdmin.Helper.AngularConvention.ConventionNotation.Rotation)
                aConventionForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                aConventionForm.IsUserEditable = False
                aConventionForm.ShowDialog(Me)

            Finally

                If aConventionForm IsNot Nothing Then

                    aConventionForm.Dispose()

                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' This handler mirrors btn_rotation_Click but uses Dump notation and DumpAngularConvention.
    ''' </summary>
    Private Sub btn_dump_Click(sender As Object, e As EventArgs) Handles btn_dump.Click

        If _enableConventionForProperties Then

            Dim angleConventionForm As ChangeDrillsAngularConvention

            Try

                angleConventionForm = New ChangeDrillsAngularConvention(_global, Me.DrillRig, ChangeDrillsAngularConvention.ConventionNotation.Dump)
                angleConventionForm.ShowDialog(Me)

            Finally

                If angleConventionForm IsNot Nothing Then

                    angleConventionForm.Dispose()

                End If

            End Try

            ' The dump text box is refreshed from the rig after the editing dialog closes, in case
            ' the convention changed.
            If Me.DrillRig.DumpAngularConvention IsNot Nothing Then
                Me.textbox_dump_convention.Text = Me.DrillRig.DumpAngularConvention.Id
            End If

        Else

            Dim aConventionForm As DBAdmin.Helper.AngularConvention

            Try

                ' The viewer receives only the rig's current dump convention, which may be
                ' Nothing.
                aConventionForm = New DBAdmin.Helper.AngularConvention(_global, Me.DrillRig.DumpAngularConvention, DBAdmin.Helper.AngularConvention.ConventionNotation.Dump)
                aConventionForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                aConventionForm.IsUserEditable = False
                aConventionForm.ShowDialog(Me)

            Finally

                If aConventionForm IsNot Nothing Then

                    aConventionForm.Dispose()

                End If

            End Try


        End If

    End Sub

    Private Sub btn_save_to_db_Click(sender As Object, e As EventArgs) Handles btn_save_to_db.Click

        ' The rig is handed to the shared helper together with the active repository's DrillRigs
        ' collection, the settings and this form.
        DatabaseDialogHelpers(Of DrillRig).AddItemToDatabase(Me._global.ActiveRepository.DrillRigs, Me._global, Me, Me.DrillRig)

    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click

        ' DialogResult is set before Close, so a caller that opened this window modally receives
        ' OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

End Class
End Namespace
