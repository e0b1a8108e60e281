' Shows break-model results as a grid: one row per quantity (zone radii, tonnages, pattern charge
' factors, in-situ rock strengths). Each row has a value name, group, display unit,
' minimum/maximum, mean, lower/upper limits and comments. The rows are objects owned by the
' controller. The Show flags decide which of them are put into the bound list, and each flag's
' setter rebuilds that list through DoInitializeData. The controller is created lazily on first
' access, and that first access builds columns, then styles, then data, in that order. Unit, digit
' and trailing-zero settings are stored on the controller, which then refreshes its rows.
' ShowGroups rebuilds columns to apply grouping, and GroupByZone only relabels each row's Group.
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core.Break


Partial Public Class StrengthVariationGrid : Inherits StromaGrid : Implements IProdiveUnitSelection : Implements IDisplayDecimals

    ''' <summary>
    ''' Backing store for Controller. Read it through the property so that a controller always
    ''' exists and the grid is built around it.
    ''' </summary>
    Private _controller As StrengthVariationGridController
    '''<summary>
    ''' Show Break Zone
    '''</summary>
    Private _showBreakRadii As Boolean = True
    '''<summary>
    ''' Show Breakage
    '''</summary>
    Private _showTonnages As Boolean
    '''<summary>
    ''' Show Strength
    '''</summary>
    Private _showRockStrengths As Boolean
    '''<summary>
    ''' Show Charge
    '''</summary>
    Private _showUnitChargeValues As Boolean
    '''<summary>
    ''' Show Crush
    '''</summary>
    Private _showCrushZone As Boolean = True
    '''<summary>
    ''' Show Shatter
    '''</summary>
    Private _showShatterZone As Boolean = True
    '''<summary>
    ''' Show Break
    '''</summary>
    Private _showMinimumBreakZone As Boolean = True
    '''<summary>
    ''' Show In-situ
    '''</summary>
    Private _showMaximumBreakZone As Boolean = True
    '''<summary>
    ''' Show Pattern
    '''</summary>
    Private _showGroups As Boolean
    '''<summary>
    ''' Group By
    '''</summary>
    Private _groupByZone As Boolean

    ''' <summary>
    ''' Columns come first because AutoGenerateColumns is turned off, so the bound rows need the
    ''' explicit columns already in place. The data is rebound last, after styles are set.
    ''' </summary>
    Private Sub UpdateDisplayStyle()
        DoInitializeColumns()
        InitializeDisplayStyle()
        DoInitializeData()
    End Sub

#Region " Properties "
    Public Property Controller As StrengthVariationGridController
        Get
            ' The new controller is assigned before UpdateDisplayStyle runs. That rebuild calls
            ' back into this getter through DoInitializeData, and by then the field is set, so no
            ' second controller is created.
            If _controller Is Nothing Then
                _controller = New StrengthVariationGridController
                UpdateDisplayStyle()
            End If

            Return _controller
        End Get
        Set(value As StrengthVariationGridController)
            ' Assigning the same instance does nothing. Assigning Nothing also rebuilds, and the
            ' rebuild's own read of Controller then creates a fresh controller.
            If value Is _controller Then Return

            _controller = value
            UpdateDisplayStyle()
        End Set
    End Property

    ''' <summary>
    ''' Show Break Zone
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ShowBreakRadii As Boolean
        Get
            Return _showBreakRadii
        End Get
        Set(ByVal value As Boolean)
            ' The Show setters share this pattern. An unchanged value returns early so the grid is
            ' not rebound needlessly, and any real change rebuilds the whole row list.
            If _showBreakRadii = value Then Return
            _showBreakRadii = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Breakage
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ShowTonnages As Boolean
        Get
            Return _showTonnages
        End Get
        Set(value As Boolean)
            ' Gates the tonnage row of every zone, including the pattern-break tonnage, which no
            ' zone flag guards.
            If _showTonnages = value Then Return
            _showTonnages = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Strength
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ShowRockStrengths As Boolean
        Get
            Return _showRockStrengths
        End Get
        Set(value As Boolean)
            ' Adds the in-situ tensile and compressive strength rows at the end of the list. These
            ' rows depend on no zone flag.
            If _showRockStrengths = value Then Return
            _showRockStrengths = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Charge
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ShowUnitChargeValues As Boolean
        Get
            Return _showUnitChargeValues
        End Get
        Set(ByVal value As Boolean)
            ' Controls the three pattern-break rows: powder factor by volume, powder factor by
            ' mass, and energy factor.
            If _showUnitChargeValues = value Then Return

            _showUnitChargeValues = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Crush 
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ShowCrushZone As Boolean
        Get
            Return _showCrushZone
        End Get
        Set(ByVal value As Boolean)
            ' Crush, shatter, minimum and in-situ flags only filter their own zone's radius and
            ' tonnage rows. The radius and tonnage flags must also be on for those rows to appear.
            If _showCrushZone = value Then Return
            _showCrushZone = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Shatter 
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ShowShatterZone As Boolean
        Get
            Return _showShatterZone
        End Get
        Set(ByVal value As Boolean)
            If _showShatterZone = value Then Return
            _showShatterZone = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Break 
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ShowMinimumBreakZone As Boolean
        Get
            Return _showMinimumBreakZone
        End Get
        Set(ByVal value As Boolean)
            If _showMinimumBreakZone = value Then Return
            _showMinimumBreakZone = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show In-situ 
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property ShowMaximumBreakZone As Boolean
        Get
            Return _showMaximumBreakZone
        End Get
        Set(ByVal value As Boolean)
            If _showMaximumBreakZone = value Then Return
            _showMaximumBreakZone = value
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Show Pattern 
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ShowGroups As Boolean
        Get
            Return _showGroups
        End Get
        Set(ByVal value As Boolean)
            ' Changing this rebuilds the columns and then rebinds the row list.
            If _showGroups = value Then Return
            ' Columns are rebuilt because grouping is applied to the hidden group column inside
            ' DoInitializeColumns. The data is then rebound onto the new columns.
            _showGroups = value
            DoInitializeColumns()
            DoInitializeData()
        End Set
    End Property

    ''' <summary>
    ''' Group By
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    Public Property GroupByZone As Boolean
        Get
            Return _groupByZone
        End Get
        Set(ByVal value As Boolean)
            ' Only rewrites the Group text on the controller's rows. Neither columns nor the row
            ' list are rebuilt here.
            If _groupByZone = value Then Return
            _groupByZone = value
            UpdateGroups()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Shadows the inherited member so that the value lives on the controller. A change makes the
    ''' controller refresh the unit selector on each of its rows.
    ''' </summary>
    Public Shadows Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return Controller.DisplayUnitSelector
        End Get
        Set(ByVal value As Boolean)
            If Controller.DisplayUnitSelector = value Then Return
            Controller.DisplayUnitSelector = value
            Controller.UpdateRowUnitSelectors()
        End Set
    End Property

    Public Shadows Property Title As String
        Get
            ' DirectCast throws InvalidCastException if the title row is not a GridTextRow. The
            ' same holds for the setter.
            Return DirectCast(PrimaryGrid.Title, GridTextRow).Text
        End Get
        Set(ByVal value As String)
            DirectCast(PrimaryGrid.Title, GridTextRow).Text = value
        End Set
    End Property

    Public Property DisplayBaseUnits As Boolean
        Get
            Return Controller.DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Stored on the controller without an equality check. No row refresh is called here,
            ' unlike the digit and unit-selector properties.
            Controller.DisplayBaseUnits = value
        End Set
    End Property

    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return Controller.DisplayedDigits
        End Get
        Set(ByVal value As Integer)
            ' The equality check skips the per-row refresh when the digit count is unchanged.
            If Controller.DisplayedDigits = value Then Return
            Controller.DisplayedDigits = value
            Controller.UpdateRowDisplayDigits()
        End Set
    End Property


    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return Controller.DisplayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If Controller.DisplayTrailingZeros = value Then Return
            Controller.DisplayTrailingZeros = value
            Controller.UpdateRowTrailingZeros()
        End Set
    End Property

#Region " Methods "
    Public Sub InitializeData()
        DoInitializeData()
    End Sub

    Public Sub ClearGrid()
        Controller.Clear()
    End Sub

    Public Sub CopyExcelFormattedTable()
        ' Copies the grid as tab-separated text, so pasting into a spreadsheet puts each cell into
        ' its own cell.
        Clipboard.SetText(PrimaryGrid.CopyCellsToString(False, separator:=ControlChars.Tab))
    End Sub

#End Region
#Region " Initiliaze Data "

    ''' <summary>
    ''' Builds a fresh list in a fixed order: crush, shatter, minimum, pattern break, in-situ, then
    ''' rock strengths. With the defaults (radii, crush, shatter, minimum and in-situ on; tonnages,
    ''' charge and strengths off) the list holds five radius rows: crush, shatter, minimum, pattern,
    ''' in-situ.
    ''' </summary>
    Private Sub DoInitializeData()

        ' Runs before any controller row is read.
        Controller.CheckForNullReferences()

        Dim data As New System.ComponentModel.BindingList(Of StrengthVariationAbstractWrapper)

        ' Crush Radius'
        If (ShowCrushZone AndAlso ShowBreakRadii) Then data.Add(Controller.crush_zone_radius)
        ' The crush radius row needs both flags. The tonnage row needs the crush flag plus
        ' ShowTonnages.
        If ShowCrushZone Then

            ' Crush Tonnage'
            If ShowTonnages Then data.Add(Controller.crush_zone_tonnage)
        End If

        ' Shatter Radius'
        If ShowShatterZone Then
            If ShowBreakRadii Then data.Add(Controller.shatter_zone_radius)

            ' Shatter Tonnage'
            If ShowTonnages Then data.Add(Controller.shatter_zone_tonnage)
        End If

        ' Minimum Radius'
        If ShowMinimumBreakZone AndAlso ShowBreakRadii Then data.Add(Controller.minimum_radius)
        If ShowMinimumBreakZone Then
            ' Minimum Tonnage'
            If ShowTonnages Then data.Add(Controller.minimum_tonnage)
        End If

        ' Pattern Break'
        If ShowBreakRadii Then data.Add(Controller.pattern_break_radius)
        If ShowTonnages Then data.Add(Controller.pattern_break_tonnage)
        If ShowUnitChargeValues Then data.Add(Controller.pattern_break_powder_factor_volume)
        If ShowUnitChargeValues Then data.Add(Controller.pattern_break_powder_factor_mass)
        If ShowUnitChargeValues Then data.Add(Controller.pattern_break_energy_factor)

        ' In-situ Radius'
        If ShowMaximumBreakZone AndAlso ShowBreakRadii Then data.Add(Controller.maximum_radius)

        ' In-situ Tonnage'
        If ShowMaximumBreakZone AndAlso ShowTonnages Then data.Add(Controller.maximum_tonnage)

        ' Rock Strengths'
        If ShowRockStrengths Then data.Add(Controller.insitu_tensile_strength)
        If ShowRockStrengths Then data.Add(Controller.insitu_compressive_strength)

        ' The old binding is cleared before the new list is bound, so the grid drops its previous
        ' rows and binds the newly built list.
        PrimaryGrid.DataSource = Nothing
        PrimaryGrid.DataSource = data
    End Sub

#End Region
#Region " Style "

    Private Sub DoInitializeColumns()

        ' Value is the row's name column and fills the spare width. It is added first, which is
        ' why freezing one column keeps it in view.
        Dim valueColumn As New GridColumn(My.Resources.UI_Strings.str_Value1) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_NAME,
            .ReadOnly = True,
            .AutoSizeMode = ColumnAutoSizeMode.Fill
        }

        ' The only column with a custom editor. The row's display unit is changed through
        ' RowUnitSelectionEditControl.
        Dim unitsColumn As New GridColumn(My.Resources.UI_Strings.str_Units1) With {
            .DataPropertyName = AbstractRowUnitObject.PI_DISPLAY_UNIT,
            .EditorType = GetType(RowUnitSelectionEditControl),
            .AutoSizeMode = ColumnAutoSizeMode.None,
            .Width = 120
        }

        ' Minimum and Maximum are bound to the PI_MINUS_30 and PI_PLUS_30 properties of the
        ' wrapper.
        Dim minimumColumn As New GridColumn(My.Resources.UI_Strings.str_Minimum) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_MINUS_30,
            .ReadOnly = True
        }

        Dim maximumColumn As New GridColumn(My.Resources.UI_Strings.str_Maximum) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_PLUS_30,
            .ReadOnly = True
        }

        ' Mean
        Dim meanColumn As New GridColumn(My.Resources.UI_Strings.str_Mean) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_MEAN,
            .ReadOnly = True
        }

        ' Lower and Upper Limit are bound to PI_MINUS_15 and PI_PLUS_15, between the mean and the
        ' comments.
        Dim lowerColumn As New GridColumn(My.Resources.UI_Strings.str_Lower_Limit) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_MINUS_15,
            .ReadOnly = True
        }

        Dim upperColumn As New GridColumn(My.Resources.UI_Strings.str_Upper_Limit) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_PLUS_15,
            .ReadOnly = True
        }

        ' Comments is not read-only, and the grid itself is set editable, so users can type into
        ' it. It wraps text and sizes to its contents.
        Dim commentsColumn As New GridColumn(My.Resources.UI_Strings.str_Comments) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_COMMENTS,
            .AutoSizeMode = ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 120
        }

        ' Group stays hidden. It exists only so that the grid can group rows by each wrapper's
        ' Group text.
        Dim groupColumn As New GridColumn(My.Resources.UI_Strings.str_Group) With {
            .DataPropertyName = StrengthVariationAbstractWrapper.PI_GROUP,
            .AutoSizeMode = ColumnAutoSizeMode.AllCells,
            .MinimumWidth = 120,
            .Visible = False
            }

        PrimaryGrid.AutoGenerateColumns = False
        ' Clearing first keeps repeated calls (from ShowGroups and UpdateDisplayStyle) from
        ' stacking duplicate columns.
        PrimaryGrid.Columns.Clear()

        PrimaryGrid.Columns.Add(valueColumn)
        PrimaryGrid.Columns.Add(groupColumn)
        PrimaryGrid.Columns.Add(unitsColumn)
        PrimaryGrid.Columns.Add(minimumColumn)
        PrimaryGrid.Columns.Add(maximumColumn)
        PrimaryGrid.Columns.Add(meanColumn)
        PrimaryGrid.Columns.Add(lowerColumn)
        PrimaryGrid.Columns.Add(upperColumn)
        PrimaryGrid.Columns.Add(commentsColumn)

        'Groups
        PrimaryGrid.ClearGroup()
        ' Any previous grouping is removed above. Rows are then regrouped by the hidden column
        ' only while ShowGroups is on, with groups expanded.
        If ShowGroups Then
            PrimaryGrid.SetGroup(groupColumn)
            PrimaryGrid.AutoExpandSetGroup = True
        End If

        ' Columns are looked up by the same resource strings passed to their constructors, so
        ' those header strings must stay distinct from one another.
        PrimaryGrid.Columns(My.Resources.UI_Strings.str_Mean).CellStyles.Default.Font = New Font(Font, FontStyle.Bold)
        PrimaryGrid.Columns(My.Resources.UI_Strings.str_Value1).CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        PrimaryGrid.Columns(My.Resources.UI_Strings.str_Comments).CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        PrimaryGrid.Columns(My.Resources.UI_Strings.str_Comments).CellStyles.Default.AllowWrap = DevComponents.DotNetBar.SuperGrid.Style.Tbool.True
    End Sub

#End Region

#Region " Styles and Properties "

    Public Sub InitializeDisplayStyle()
        ' Keeps the first column (Value) fixed during horizontal scrolling.
        PrimaryGrid.FrozenColumnCount = 1

        PrimaryGrid.ShowRowHeaders = False

        PrimaryGrid.UseAlternateColumnStyle = True

        PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.UnderlineColor = Color.Transparent
        PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.Font = New Font(Font, FontStyle.Bold)
        PrimaryGrid.ShowRowHeaders = False

        PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.SelectColumn
        PrimaryGrid.DefaultRowHeight = 25

        ' Cells default to right alignment for numbers. DoInitializeColumns overrides Value and
        ' Comments to left alignment.
        PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight

        ' The grid is editable. Individual columns marked ReadOnly stay locked, which leaves
        ' Units, Comments and Group editable.
        PrimaryGrid.ReadOnly = False

        ' Title
        SuperGridControl1.DefaultVisualStyles.TitleStyles.Default.Font = New Font(Font.FontFamily, 12)

        PrimaryGrid.Title.RowHeight = 50
        PrimaryGrid.Title.Visible = True
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' After each binding, every wrapper row is shaded by column parity. Pattern-break rows get
    ''' green tones and the rest get blue-grey tones. For example, column 0 (Value) takes the
    ''' lighter shade and column 1 takes the darker one.
    ''' </summary>
    Private Sub SuperGridControl1_DataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs)
        Dim panel As GridPanel = e.GridPanel
        If panel Is Nothing Then Return

        ' Shade alternate columns of every row
        For Each row As GridRow In panel.Rows

            Dim data_item As Object = row.DataItem

            If TypeOf data_item Is StrengthVariationAbstractWrapper Then

                With DirectCast(data_item, StrengthVariationAbstractWrapper)

                    ' The identity check catches the pattern radius row whatever its Group text,
                    ' since UpdateGroups can label it Pattern Extent or Break Radius.
                    If .Group = My.Resources.UI_Strings.str_Pattern_Break OrElse row.DataItem Is Controller.pattern_break_radius Then

                        For Each cell As GridCell In row.Cells
                            cell.CellStyles.Default.Background.Color1 = If(cell.ColumnIndex Mod 2 = 0, Color.FromArgb(245, 254, 248), Color.FromArgb(219, 249, 226))
                        Next
                        ' Skips the default shading below so that the green colours are not
                        ' overwritten.
                        Continue For
                    End If

                    For Each cell As GridCell In row.Cells
                        cell.CellStyles.Default.Background.Color1 = If(cell.ColumnIndex Mod 2 = 0, Color.FromArgb(252, 252, 255), Color.FromArgb(246, 246, 251))
                    Next

                End With
            End If

        Next

    End Sub


    ''' <summary>
    ''' Each row gets its zone's extent label when grouping by zone, or its quantity label
    ''' otherwise. For example, crush tonnage becomes Crush Extent in the first case and Tonnage in
    ''' the second. The rock strength rows are not relabelled.
    ''' </summary>
    Public Sub UpdateGroups()
        Controller.crush_zone_radius.Group = If(_groupByZone, My.Resources.UI_Strings.str_Crush_Extent, My.Resources.UI_Strings.str_Break_Radius)
        Controller.shatter_zone_radius.Group = If(_groupByZone, My.Resources.UI_Strings.str_Shatter_Extent, My.Resources.UI_Strings.str_Break_Radius)
        Controller.minimum_radius.Group = If(_groupByZone, My.Resources.UI_Strings.str_Minimum_Extent, My.Resources.UI_Strings.str_Break_Radius)
        Controller.pattern_break_radius.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Break_Radius)
        Controller.maximum_radius.Group = If(_groupByZone, My.Resources.UI_Strings.str_Maximum_Extent, My.Resources.UI_Strings.str_Break_Radius)
        Controller.crush_zone_tonnage.Group = If(_groupByZone, My.Resources.UI_Strings.str_Crush_Extent, My.Resources.UI_Strings.str_Tonnage)
        Controller.shatter_zone_tonnage.Group = If(_groupByZone, My.Resources.UI_Strings.str_Shatter_Extent, My.Resources.UI_Strings.str_Tonnage)
        Controller.minimum_tonnage.Group = If(_groupByZone, My.Resources.UI_Strings.str_Minimum_Extent, My.Resources.UI_Strings.str_Tonnage)
        Controller.pattern_break_tonnage.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Tonnage)
        Controller.maximum_tonnage.Group = If(_groupByZone, My.Resources.UI_Strings.str_Maximum_Extent, My.Resources.UI_Strings.str_Tonnage)
        Controller.pattern_break_powder_factor_volume.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Powder_Factor_Volume)
        Controller.pattern_break_powder_factor_mass.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Powder_Factor_Mass)
        Controller.pattern_break_energy_factor.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Energy_Factor)
        Controller.equivalent_pattern.Group = If(_groupByZone, My.Resources.UI_Strings.str_Pattern_Extent, My.Resources.UI_Strings.str_Equivalent_Pattern_Burden_and)
    End Sub

    ''' <summary>
    ''' Hands the named break models to the controller, which recalculates the values of the rows
    ''' this grid shows.
    ''' </summary>
    Public Sub UpdateBreakCalculatorGrid(models As Dictionary(Of String, BreakModel2))
        Controller.UpdateCalculations(models)
    End Sub

#End Region
End Class
