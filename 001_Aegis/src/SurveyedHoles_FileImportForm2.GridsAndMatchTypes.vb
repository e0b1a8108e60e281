' Builds the columns of the two grids on this import form, one pairing surveyed rings with planned
' rings and one listing the holes of a single ring match, and sorts both grids after each build.
' The ring grid's combo columns draw their droplists from mTransferRings_Surveyed. The hole grid
' is bound to the HoleMatch list that mHoleMatchesByRing keeps for a ring, and its combos draw
' their droplists from mSurveyedScansByMatchedRing, looked up by mSelectedRingMatch.
' _initialiseStromaSupergrids rebuilds the hole grid: it detaches the grid's handlers, sets the
' data source, recreates the columns through _initGridHoleMatches, then reattaches the handlers.
' Every column binds by a name from the nested GRID class, and sorting finds its column by that
' same name.
Imports UUBase.Common.ListExtension

Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Imports CalteNor.StromaSuperGrid.Columns
Imports Aegis.StromaSuperGrid.Columns
Imports CalteNor.StromaSuperGrid.CellEditor

Imports Aegis.SureveyedHoles

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Droplist source shared by both combo columns of the ring grid; each entry is a ring row that
    ''' carries the fields named in GRID.RingMatch.Ring.
    ''' </summary>
    Private mTransferRings_Surveyed As UUBase.Common.BindingList.StromaBindingList(Of Object)
    ''' <summary>
    ''' HoleMatch list for each ring match. _initialiseStromaSupergrids binds the hole grid to the
    ''' entry for the ring it is given, or leaves the grid unbound when that ring has no entry.
    ''' </summary>
    Private mHoleMatchesByRing As Dictionary(Of RingMatch, UUBase.Common.BindingList.StromaBindingList(Of HoleMatch))
    ''' <summary>
    ''' Key into mSurveyedScansByMatchedRing, read by _initGridHoleMatches. It must point at the
    ''' wanted ring before a rebuild, because the hole droplists come from this field and not from
    ''' the ring argument.
    ''' </summary>
    Private mSelectedRingMatch As RingMatch
    ''' <summary>
    ''' Droplist rows for the two hole combo columns, one list per ring match; a missing key leaves
    ''' those combos with no source.
    ''' </summary>
    Private mSurveyedScansByMatchedRing As Dictionary(Of RingMatch, UUBase.Common.BindingList.StromaBindingList(Of Object))
    ''' <summary>
    ''' Button column of the hole grid. Each hole grid build creates a new instance, and this field
    ''' lets _initialiseStromaSupergrids detach the handler from the old instance before it is
    ''' replaced.
    ''' </summary>
    Private RingButton_Import As CalteNor.StromaSuperGrid.Columns.ColumnButton

#Region "Methods - Grid Initialisation"
    ''' <summary>
    ''' Rebuilds the ring grid columns from an empty column set, so calling it again drops the
    ''' previous columns and their settings.
    ''' </summary>
    Private Sub _initStromaSuperGrid_Rings()

        'Initialise the grid
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Clear()

        'Setup the Ring Button column
        Dim RingButtonColumn As New CalteNor.StromaSuperGrid.Columns.ColumnButton("", My.Resources.check_16x16,
                        My.Resources.delete_16x16, My.Resources.UI_Strings.str_Button, My.Resources.UI_Strings.str_Clicked) With {
            .DataPropertyName = "Button_Ring",
            .Width = 25
        }
        ' Its DataPropertyName "Button_Ring" is a literal rather than one of the GRID constants.
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(RingButtonColumn)

        'Surveyed ring column
        Dim SurveyedRing As SurveyedRing_ComboColumn = New SurveyedRing_ComboColumn(My.Resources.UI_Strings.str_Surveyed, mTransferRings_Surveyed)
        ' The droplist shows two columns for each ring row, the surveyed ring ID and its surveyed
        ' hole count, under the two headers set next.
        SurveyedRing.DatasourceColumnFields = New List(Of String) From {GRID.RingMatch.Ring.SurveyedRingID, GRID.RingMatch.SurveyedRingScans}
        SurveyedRing.DataSourceColumnHeaders = New List(Of String) From {My.Resources.UI_Strings.str_Surveyed_Ring,
                                                                         My.Resources.UI_Strings.str_Surveyed_Holes}
        ' The two ring combos filter on each other's display field. This one stores
        ' SurveyedRingID, shows DistanceToOD and filters on PlannedRing_Dis; the planned combo
        ' stores PlannedRingID, shows PlannedRing_Dis and filters on DistanceToOD.
        SurveyedRing.ValueField = GRID.RingMatch.Ring.SurveyedRingID
        SurveyedRing.DisplayField = GRID.RingMatch.Ring.DistanceToOD
        SurveyedRing.FilterField = GRID.RingMatch.Ring.PlannedRing_Dis
        SurveyedRing.DataPropertyName = GRID.RingMatch.Ring.SurveyedRingID
        SurveyedRing.DisplayBaseUnits = Me.DisplayBaseUnits
        SurveyedRing.DisplayUnitsInHeader = True
        ' The converter pairs millimetres with metres, the same pairing used by every length
        ' column on both grids.
        SurveyedRing.UnitConverter = New Units.LengthConverter(Units.Length.Unit.Millimeter, Units.Length.Unit.Meter)
        SurveyedRing.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells
        SurveyedRing.MinimumWidth = 70
        ' The two ring combos lock on different fields: PlannedRing_Site here and
        ' PlannedRing_Drilldate on the planned combo. Both fields are also added as hidden columns
        ' further down.
        SurveyedRing.LockComboBoxField = GRID.RingMatch.Ring.PlannedRing_Site

        'Read only rings are shown in bold
        Dim RingFont As System.Drawing.Font = StromaSuperGrid_Rings.PrimaryGrid.GetEffectiveStyle().Font
        ' The bold font is built from the grid's effective font as it is when this method runs, so
        ' a later font change on the grid does not carry over to it.
        SurveyedRing.CellStyles.ReadOnly.Font = New System.Drawing.Font(RingFont, FontStyle.Bold)

        'Add the Surveyed Ring combo column
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(SurveyedRing)

        'Planned ring column
        Dim PlannedRing As SurveyedRing_ComboColumn = New SurveyedRing_ComboColumn(My.Resources.UI_Strings.str_Planned, mTransferRings_Surveyed)
        ' Both ring combos use mTransferRings_Surveyed as their source; they differ only in the
        ' fields they store, show, filter and lock on.
        PlannedRing.DatasourceColumnFields = New List(Of String) From {GRID.RingMatch.Ring.PlannedRingID, GRID.RingMatch.PlannedRingScans}
        PlannedRing.DataSourceColumnHeaders = New List(Of String) From {My.Resources.UI_Strings.str_Planned_Ring,
                                                                        My.Resources.UI_Strings.str_Planned_Holes}
        PlannedRing.ValueField = GRID.RingMatch.Ring.PlannedRingID
        PlannedRing.DisplayField = GRID.RingMatch.Ring.PlannedRing_Dis
        PlannedRing.FilterField = GRID.RingMatch.Ring.DistanceToOD

        'Final setup
        PlannedRing.DataPropertyName = GRID.RingMatch.Ring.PlannedRingID
        PlannedRing.DisplayBaseUnits = Me.DisplayBaseUnits
        PlannedRing.DisplayUnitsInHeader = True
        PlannedRing.UnitConverter = New Units.LengthConverter(Units.Length.Unit.Millimeter, Units.Length.Unit.Meter)
        PlannedRing.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells
        PlannedRing.MinimumWidth = 60
        PlannedRing.LockComboBoxField = GRID.RingMatch.Ring.PlannedRing_Drilldate
        PlannedRing.CellStyles.ReadOnly.Font = New System.Drawing.Font(RingFont, FontStyle.Bold)

        'Add the Planned ring combo column
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(PlannedRing)

        'Add the Planned holes column
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Planned_Holes) With {
            .DataPropertyName = GRID.RingMatch.PlannedRingScans,
            .ReadOnly = True,
            .RoundingProvider = New Rounding(Rounding.RoundingOptions.Normal, 1),
            .IgnoreText = "-",
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 100
        })

        'Add the Surveyed holes column
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Surveyed_Holes) With {
            .DataPropertyName = GRID.RingMatch.SurveyedRingScans,
            .ReadOnly = True,
            .RoundingProvider = New Rounding(Rounding.RoundingOptions.Normal, 1),
            .IgnoreText = "-",
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 100
        })

        'Add additional hidden columns
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.Version,
            .Visible = False
        })
        ' Version, added just above, and SurveyedRing_Level are carried as invisible columns of
        ' each RingMatch row.
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.SurveyedRing_Level,
            .Visible = False
        })
        ' This hidden column is the only ring grid column whose DataPropertyName is DistanceToOD,
        ' since the surveyed combo only displays that field. SortAndGroup needs this column to
        ' sort the rings; without it the sort is skipped and no error is raised.
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.DistanceToOD,
            .Visible = False
        })
        ' PlannedRing_Dis, PlannedRing_Drilldate and PlannedRing_Site match the names the ring
        ' combos use as display, filter and lock fields.
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.PlannedRing_Dis,
            .Visible = False
        })
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.PlannedRing_Drilldate,
            .Visible = False
        })
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.PlannedRing_Site,
            .Visible = False
        })
        ' Besides the Yes/No texts and the on/off colours, the include switch receives both ring
        ' ID field names.
        StromaSuperGrid_Rings.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Include) With {
            .DataPropertyName = GRID.RingMatch.IncludeRing,
            .EditorType = GetType(StromaSuperGrid.CellEditor.SurveyedImportIgnoreSwitchEditor),
            .EditorParams = New Object() {New StromaSuperGrid.CellEditor.SurveyedImportIgnoreSwitchEditor.InputArguments(My.Resources.UI_Strings.str_Yes,
                                       My.Resources.UI_Strings.str_No,
                                       Color.LightBlue,
                                       Color.White,
                                       GRID.RingMatch.Ring.SurveyedRingID,
                                       GRID.RingMatch.Ring.PlannedRingID)},
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 80
        })

        ' Sorting runs only after every column exists, because SortGridBy looks up the sort column
        ' by DataPropertyName and skips the sort when nothing matches. The hole grid is sorted
        ' here as well, which does nothing if its columns have not been built yet.
        Call SortAndGroup()

        ' The handler is attached to the column instance created in this call.
        AddHandler RingButtonColumn.OnButtonPressed, AddressOf BtnImportSurveyAdd_Click
    End Sub
    ''' <summary>
    ''' Rebuilds the hole grid columns for one ring match and titles the grid with the ring IDs that
    ''' the match pairs.
    ''' </summary>
    Private Sub _initGridHoleMatches(ByVal aRing As RingMatch)
        ' The default title stays when aRing is Nothing or when it has neither a planned nor a
        ' surveyed ring.
        Dim Title As String = My.Resources.UI_Strings.str_Holes2

        If aRing IsNot Nothing Then
            ' Planned ring P1 with no surveyed ring gives str_Holes_in with P1. P1 matched to
            ' surveyed ring S1 gives str_Holes_in_match with P1 first and S1 second. A surveyed
            ' ring on its own reaches the Else branch and gives str_Holes_in with its
            ' SurveyedRingID.
            If aRing.PlannedRing IsNot Nothing AndAlso aRing.SurveyedRing Is Nothing Then
                Title = String.Format(My.Resources.UI_Strings.str_Holes_in,
                                      aRing.PlannedRingID)
            ElseIf aRing IsNot Nothing AndAlso aRing.SurveyedRing IsNot Nothing AndAlso aRing.PlannedRing IsNot Nothing Then
                Title = String.Format(My.Resources.UI_Strings.str_Holes_in_match,
                                      aRing.PlannedRingID,
                                      aRing.SurveyedRingID)
            ElseIf aRing.PlannedRing Is Nothing AndAlso aRing.SurveyedRing Is Nothing Then
            Else
                Title = String.Format(My.Resources.UI_Strings.str_Holes_in,
                                          aRing.SurveyedRingID)
            End If
        End If

        'Initialise the grid
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Clear()
        ' After the rebuild the grid starts with no active row and no selection.
        StromaSuperGrid_Holes.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        StromaSuperGrid_Holes.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None

        'Add required columns
        Dim RoundProv As New Rounding(Rounding.RoundingOptions.Normal, 0.01)
        ' The three difference columns below share this converter and the rounding provider
        ' created just above, which rounds to a step of 0.01.
        Dim LenConvert As New LengthConverter(Length.Unit.Millimeter, Length.Unit.Meter)

        'Try and get the source droplist values
        Dim SurveyedHoleIDs As System.ComponentModel.BindingList(Of Object) = Nothing
        ' The droplist rows come from mSelectedRingMatch, not from aRing. With no selection, or no
        ' entry for that selection, both hole combos get Nothing as their source.
        If mSelectedRingMatch IsNot Nothing AndAlso mSurveyedScansByMatchedRing.ContainsKey(mSelectedRingMatch) Then
            ' The stored StromaBindingList(Of Object) is converted to the BindingList type that
            ' the combo constructor takes.
            SurveyedHoleIDs = CType(mSurveyedScansByMatchedRing(mSelectedRingMatch), System.ComponentModel.BindingList(Of Object))
        End If

        ' Each call replaces the field with a new button column; _initialiseStromaSupergrids moves
        ' the handler from the old instance to this one.
        RingButton_Import = New CalteNor.StromaSuperGrid.Columns.ColumnButton("", My.Resources.check_16x16,
                    My.Resources.delete_16x16, My.Resources.UI_Strings.str_Button, My.Resources.UI_Strings.str_Clicked) With {
            .DataPropertyName = GRID.RingMatches.Holes.Button,
            .Width = 25
        }
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(RingButton_Import)

        'Surveyed hole column
        Dim SurveyedScan As New SurveyedHole_ComboColumn(My.Resources.UI_Strings.str_Surveyed, SurveyedHoleIDs)
        ' Each droplist row of the surveyed combo shows the scan name followed by the collar, toe
        ' and length differences.
        SurveyedScan.DatasourceColumnFields = New List(Of String) From {GRID.RingMatch.Scan.Name,
                                                                        GRID.RingMatch.Scan.Collar,
                                                                        GRID.RingMatch.Scan.Toe,
                                                                        GRID.RingMatch.Scan.Length}
        SurveyedScan.DataSourceColumnHeaders = New List(Of String) From {My.Resources.UI_Strings.str_Surveyed_Hole,
                                                                         My.Resources.UI_Strings.str_Collar1,
                                                                         My.Resources.UI_Strings.str_Toe2,
                                                                         My.Resources.UI_Strings.str_Length2}
        ' The two hole combos mirror each other and read the same SurveyedHoleIDs list. This one
        ' stores and shows SurveyedHoleID and filters on PlannedHoleID; the planned combo stores
        ' and shows PlannedHoleID and filters on SurveyedHoleID.
        SurveyedScan.ValueField = GRID.RingMatch.Scan.SurveyedHoleID
        SurveyedScan.DisplayField = GRID.RingMatch.Scan.SurveyedHoleID
        SurveyedScan.FilterField = GRID.RingMatch.Scan.PlannedHoleID
        SurveyedScan.DataPropertyName = GRID.RingMatch.Scan.SurveyedHoleID
        ' Droplist numbers round to a step of 0.0001, finer than the 0.01 step of the grid's own
        ' difference columns.
        SurveyedScan.RoundingProvider = New Rounding(Rounding.RoundingOptions.Normal, 0.0001)
        SurveyedScan.DisplayBaseUnits = Me.DisplayBaseUnits
        SurveyedScan.DisplayUnitsInHeader = True
        SurveyedScan.UnitConverter = New LengthConverter(Length.Unit.Millimeter, Length.Unit.Meter)
        SurveyedScan.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells
        SurveyedScan.MinimumWidth = 75
        ' Each hole combo locks on the ring ID of the other side: PlannedRingID here and
        ' SurveyedRingID on the planned combo.
        SurveyedScan.LockComboBoxField = GRID.RingMatch.Scan.PlannedRingID

        'Planned hole column
        Dim PlannedScan As New SurveyedHole_ComboColumn(My.Resources.UI_Strings.str_Planned, SurveyedHoleIDs)
        ' The planned droplist shows SurveyBit as its first column where the surveyed droplist
        ' shows Name.
        PlannedScan.DatasourceColumnFields = New List(Of String) From {GRID.RingMatch.Scan.SurveyBit,
                                                                       GRID.RingMatch.Scan.Collar,
                                                                       GRID.RingMatch.Scan.Toe,
                                                                       GRID.RingMatch.Scan.Length}
        PlannedScan.DataSourceColumnHeaders = New List(Of String) From {My.Resources.UI_Strings.str_Planned_Hole,
                                                                        My.Resources.UI_Strings.str_Collar1,
                                                                        My.Resources.UI_Strings.str_Toe2,
                                                                        My.Resources.UI_Strings.str_Length2}
        PlannedScan.ValueField = GRID.RingMatch.Scan.PlannedHoleID
        PlannedScan.DisplayField = GRID.RingMatch.Scan.PlannedHoleID
        PlannedScan.FilterField = GRID.RingMatch.Scan.SurveyedHoleID
        PlannedScan.DataPropertyName = GRID.RingMatch.Scan.PlannedHoleID
        PlannedScan.RoundingProvider = New Rounding(Rounding.RoundingOptions.Normal, 0.0001)
        PlannedScan.DisplayBaseUnits = Me.DisplayBaseUnits
        PlannedScan.DisplayUnitsInHeader = True
        PlannedScan.UnitConverter = New LengthConverter(Length.Unit.Millimeter, Length.Unit.Meter)
        PlannedScan.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells
        PlannedScan.MinimumWidth = 75
        PlannedScan.LockComboBoxField = GRID.RingMatch.Scan.SurveyedRingID

        'Read only holes are shown in bold
        Dim HoleFont As System.Drawing.Font = StromaSuperGrid_Rings.PrimaryGrid.GetEffectiveStyle().Font
        ' The base font is read from the ring grid, so bold hole cells follow the ring grid's font
        ' and not the hole grid's.
        SurveyedScan.CellStyles.ReadOnly.Font = New System.Drawing.Font(HoleFont, FontStyle.Bold)
        PlannedScan.CellStyles.ReadOnly.Font = New System.Drawing.Font(HoleFont, FontStyle.Bold)

        'Add the surveyed scan column
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(SurveyedScan)

        'Add the planned scan combo column
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(PlannedScan)

        'Add the stripe columns 
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Collar1) With {
            .DataPropertyName = GRID.RingMatch.Scan.Collar,
            .ReadOnly = True,
            .RoundingProvider = RoundProv,
            .UnitConverter = LenConvert,
            .DisplayBaseUnits = Me.DisplayBaseUnits,
            .DisplayUnitsInHeader = True,
            .IgnoreText = "-",
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 80
        })
        ' Collar, toe and length are read-only and are shown through the shared converter and the
        ' 0.01 rounding step.
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Toe2) With {
            .DataPropertyName = GRID.RingMatch.Scan.Toe,
            .ReadOnly = True,
            .RoundingProvider = RoundProv,
            .UnitConverter = LenConvert,
            .DisplayBaseUnits = Me.DisplayBaseUnits,
            .DisplayUnitsInHeader = True,
            .IgnoreText = "-",
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 80
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Length2) With {
            .DataPropertyName = GRID.RingMatch.Scan.Length,
            .ReadOnly = True,
            .RoundingProvider = RoundProv,
            .UnitConverter = LenConvert,
            .DisplayBaseUnits = Me.DisplayBaseUnits,
            .DisplayUnitsInHeader = True,
            .IgnoreText = "-",
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 80
        })
        ' Breakthrough uses the generic switch, which gets only texts and colours; the include
        ' switch below also receives the two hole ID field names.
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Breakthrough) With {
            .DataPropertyName = GRID.RingMatch.Scan.Breakthrough,
            .EditorType = GetType(CalteNor.StromaSuperGrid.CellEditor.GenericSwitch),
            .EditorParams = New Object() {New CalteNor.StromaSuperGrid.CellEditor.GenericSwitch.InputArguments() With {
                                       .OnText = My.Resources.UI_Strings.str_Yes,
                                       .OffText = My.Resources.UI_Strings.str_No,
                                       .OnColor = Color.LightBlue,
                                       .OffColor = Color.White}},
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 100
        })
        ' IncludeHole is a HoleMatch property identifier, although its constant sits in
        ' GRID.RingMatch.
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Include) With {
             .DataPropertyName = GRID.RingMatch.IncludeHole,
             .EditorType = GetType(StromaSuperGrid.CellEditor.SurveyedImportIgnoreSwitchEditor),
             .EditorParams = New Object() {New StromaSuperGrid.CellEditor.SurveyedImportIgnoreSwitchEditor.InputArguments(My.Resources.UI_Strings.str_Yes,
                                       My.Resources.UI_Strings.str_No,
                                       Color.LightBlue,
                                       Color.White,
                                       GRID.RingMatch.Scan.SurveyedHoleID,
                                       GRID.RingMatch.Scan.PlannedHoleID)},
             .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCells,
             .MinimumWidth = 100
         })
        ' Comments is the only hole column set to Fill, so it takes the width left over once the
        ' other columns have sized to their cells.
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Comments) With {
             .DataPropertyName = GRID.RingMatch.Scan.Comments,
             .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
         })

        'Add additional hidden columns
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.Version,
            .Visible = False
        })
        ' The hidden columns carry the ring IDs, scan name, SurveyBit, level and angle of each
        ' hole row. SurveyedRingID and PlannedRingID match the combos' lock fields, and Name and
        ' SurveyBit match the first columns of their droplists.
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Scan.SurveyedRingID,
            .Visible = False
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Scan.PlannedRingID,
            .Visible = False
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Scan.Name,
            .Visible = False
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Scan.SurveyBit,
            .Visible = False
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Ring.SurveyedRing_Level,
            .Visible = False
        })
        StromaSuperGrid_Holes.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {
            .DataPropertyName = GRID.RingMatch.Scan.Angle,
            .Visible = False
        })

        ' The title worked out at the top is added only after all the columns exist.
        StromaSuperGrid_Holes.AddTitle(Title, -1)

        ' In the hole grid the sort column for SurveyedHoleID is the surveyed combo column itself.
        Call SortAndGroup()

    End Sub
    ''' <summary>
    ''' Binds the hole grid to the given ring's hole list and rebuilds its columns while the grid's
    ''' handlers are detached, so the handlers do not run during binding and column creation.
    ''' </summary>
    Private Sub _initialiseStromaSupergrids(ByVal ring As RingMatch)
        'Detach event handlers
        If RingButton_Import IsNot Nothing Then RemoveHandler RingButton_Import.OnButtonPressed, AddressOf Grid_Rings_CellButtonPressed
        ' VB's RemoveHandler does nothing for a handler that is not attached, so the first call,
        ' made before any AddHandler, is harmless. Removing each handler before adding it again
        ' keeps every handler attached only once.
        RemoveHandler StromaSuperGrid_Holes.CellValueChanged, AddressOf Grid_Holes_DataMemberChanged
        RemoveHandler StromaSuperGrid_Holes.SelectionChanged, AddressOf Grid_Holes_AfterSelect
        ' DataBindingComplete is taken from the inner GridControl, not from the wrapping grid.
        RemoveHandler StromaSuperGrid_Holes.GridControl.DataBindingComplete, AddressOf Grid_Rings_DataBindingComplete

        'Set the initial data binding
        If ring IsNot Nothing AndAlso mHoleMatchesByRing.ContainsKey(ring) Then
            ' A ring that has an entry but whose IncludeRing is False is bound first and then
            ' unbound, so an excluded ring shows an empty hole grid.
            StromaSuperGrid_Holes.DataSource = mHoleMatchesByRing(ring)
            If Not ring.IncludeRing Then StromaSuperGrid_Holes.DataSource = Nothing
        Else
            StromaSuperGrid_Holes.DataSource = Nothing
        End If

        ' This is set again by _initGridHoleMatches, which also clears the initial active row.
        StromaSuperGrid_Holes.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        StromaSuperGrid_Holes.PrimaryGrid.MinRowHeight = 25
        StromaSuperGrid_Holes.PrimaryGrid.EnterKeySelectsNextRow = False

        'Force remove auto delete bound row
        StromaSuperGrid_Holes.PrimaryGrid.AutoSelectDeleteBoundRows = False

        ' The columns are rebuilt after the data source is set. This call replaces
        ' RingButton_Import, so the AddHandler below goes to the new button instance.
        Call _initGridHoleMatches(ring)

        'Attach event handlers
        If RingButton_Import IsNot Nothing Then AddHandler RingButton_Import.OnButtonPressed, AddressOf Grid_Rings_CellButtonPressed
        AddHandler StromaSuperGrid_Holes.CellValueChanged, AddressOf Grid_Holes_DataMemberChanged
        AddHandler StromaSuperGrid_Holes.SelectionChanged, AddressOf Grid_Holes_AfterSelect
        AddHandler StromaSuperGrid_Holes.GridControl.DataBindingComplete, AddressOf Grid_Rings_DataBindingComplete 'Subscribe to data updated events
    End Sub
#End Region

#Region "Methods - Grid sorting"
    ''' <summary>
    ''' Orders both grids once their columns are in place: rings by distance along the drive
    ''' (the hidden DistanceToOD column), holes by surveyed hole ID. Sorting a grid whose
    ''' column is missing (an unmatched ring, an empty hole grid) is skipped.
    ''' </summary>
    Private Sub SortAndGroup()
        ' Once the ring grid is built, it has its hidden DistanceToOD column to sort on. Whether
        ' the hole grid is sorted depends on whether _initGridHoleMatches has already run.
        SortGridBy(StromaSuperGrid_Rings, GRID.RingMatch.Ring.DistanceToOD)
        SortGridBy(StromaSuperGrid_Holes, GRID.RingMatch.Scan.SurveyedHoleID)
    End Sub

    ''' <summary>
    ''' Sorts a grid in ascending order by the first column whose DataPropertyName equals the given
    ''' name. The match is case-sensitive, and a Nothing grid or a name with no match leaves the
    ''' grid unchanged.
    ''' </summary>
    Private Shared Sub SortGridBy(grid As CalteNor.StromaGrid, dataPropertyName As String)
        If grid Is Nothing Then Return
        Dim column As DevComponents.DotNetBar.SuperGrid.GridColumn = Nothing
        For Each c As DevComponents.DotNetBar.SuperGrid.GridColumn In grid.PrimaryGrid.Columns
            ' The comparison is ordinal, so "distancetood" would not match "DistanceToOD".
            If String.Equals(c.DataPropertyName, dataPropertyName, StringComparison.Ordinal) Then
                column = c
                Exit For
            End If
        Next
        If column Is Nothing Then Return
        ' For example, distances 12.5, 3.0 and 7.2 are listed as 3.0, 7.2 and 12.5.
        grid.PrimaryGrid.SetSort(column, DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending)
    End Sub
#End Region

#Region "Grid field names"
    ''' <summary>
    ''' DataPropertyName values of the ring and hole grid columns. The ring grid is bound to
    ''' RingMatch and the hole grid to HoleMatch, so the names that exist there use their property
    ''' identifiers; the others name the fields of the ring and scan rows shown in the combo
    ''' droplists.
    ''' </summary>
    Private NotInheritable Class GRID
        ''' <summary>
        ''' The private constructors on GRID and on its nested classes mean these classes only hold
        ''' constants and are never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Inside GRID this nested RingMatch hides the Aegis.SureveyedHoles.RingMatch type, which
        ''' is why the constants below write that type name in full.
        ''' </summary>
        Public NotInheritable Class RingMatch
            Private Sub New()
            End Sub

            ''' <summary>
            ''' These are Const, so the identifiers they copy must themselves be constants on
            ''' RingMatch and HoleMatch. Renaming such an identifier there changes the binding name
            ''' here as well.
            ''' </summary>
            Public Const IncludeRing As String = Aegis.SureveyedHoles.RingMatch.INCLUDE_RING_PROPERTY_IDENTIFIER
            Public Const IncludeHole As String = Aegis.SureveyedHoles.HoleMatch.INCLUDE_HOLE_PROPERTY_IDENTIFIER
            ''' <summary>
            ''' Plain literals like this one are tied to no identifier, so they have to be kept
            ''' equal to the bound property names by hand.
            ''' </summary>
            Public Const PlannedRingScans As String = "PlannedRingScans"
            Public Const SurveyedRingScans As String = "SurveyedRingScans"

            ''' <summary>
            ''' Ring-level field names, used by the ring grid columns and by the hidden ring columns
            ''' of the hole grid.
            ''' </summary>
            Public NotInheritable Class Ring
                Private Sub New()
                End Sub

                Public Const SurveyedRingID As String = Aegis.SureveyedHoles.RingMatch.SURVEYED_RING_ID_PROPERTY_IDENTIFIER
                Public Const PlannedRingID As String = Aegis.SureveyedHoles.RingMatch.PLANNED_RING_ID_PROPERTY_IDENTIFIER
                ''' <summary>
                ''' Version and SurveyedRing_Level are bound only by hidden columns, on both grids.
                ''' </summary>
                Public Const Version As String = "Version"
                Public Const SurveyedRing_Level As String = "SurveyedRing_Level"
                ''' <summary>
                ''' This is the ring grid's sort key and the display field of the surveyed ring
                ''' combo.
                ''' </summary>
                Public Const DistanceToOD As String = "DistanceToOD"
                Public Const PlannedRing_Dis As String = "PlannedRing_Dis"
                Public Const PlannedRing_Drilldate As String = "PlannedRing_Drilldate"
                Public Const PlannedRing_Site As String = "PlannedRing_Site"
            End Class

            ''' <summary>
            ''' Hole-level field names: the HoleMatch identifiers bind hole grid cells, and the
            ''' literals name fields of the droplist rows and of the hidden columns.
            ''' </summary>
            Public NotInheritable Class Scan
                Private Sub New()
                End Sub

                ''' <summary>
                ''' This is the value field of the surveyed hole combo and the hole grid's sort key.
                ''' </summary>
                Public Const SurveyedHoleID As String = Aegis.SureveyedHoles.HoleMatch.SURVEYED_ID_PROPERTY_IDENTIFIER
                Public Const PlannedHoleID As String = Aegis.SureveyedHoles.HoleMatch.PLANNED_ID_PROPERTY_IDENTIFIER
                ' The hole grid shows how far the surveyed hole lies from the planned one.
                Public Const Collar As String = Aegis.SureveyedHoles.HoleMatch.COLLARDIFFERENCE_PROPERTY_IDENTIFIER
                Public Const Toe As String = Aegis.SureveyedHoles.HoleMatch.TOEDIFFERENCE_PROPERTY_IDENTIFIER
                Public Const Length As String = Aegis.SureveyedHoles.HoleMatch.LENGTHDIFFERENCE_PROPERTY_IDENTIFIER
                Public Const Breakthrough As String = Aegis.SureveyedHoles.HoleMatch.BREAKTHROUGH_PROPERTY_IDENTIFIER
                Public Const Comments As String = Aegis.SureveyedHoles.HoleMatch.COMMENTS_PROPERTY_IDENTIFIER
                Public Const Name As String = "Name"
                Public Const SurveyBit As String = "SurveyBit"
                Public Const Angle As String = "Angle"
                ''' <summary>
                ''' Unlike GRID.RingMatch.Ring.SurveyedRingID, these two are plain literals rather
                ''' than RingMatch property identifiers.
                ''' </summary>
                Public Const SurveyedRingID As String = "SurveyedRingID"
                Public Const PlannedRingID As String = "PlannedRingID"
            End Class
        End Class

        ''' <summary>
        ''' Holds the data property name of the hole grid's button column.
        ''' </summary>
        Public NotInheritable Class RingMatches
            Private Sub New()
            End Sub

            Public NotInheritable Class Holes
                Private Sub New()
                End Sub

                ''' <summary>
                ''' The ring grid's button column uses the literal "Button_Ring" instead of a
                ''' constant defined here.
                ''' </summary>
                Public Const Button As String = "Button_Hole"
            End Class
        End Class
    End Class
#End Region

End Class
