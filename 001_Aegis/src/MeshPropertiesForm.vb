' Lists a set of meshes in a grid on a child form, with a few display settings that can be edited.
' The constructor copies the supplied meshes into a binding list, decides from the active project
' whether unit columns show base units, and hooks the Shown and help events. The grid itself is
' built only when the form is first shown: Form_Shown sets the data source and then adds every
' column, sharing one converter per quantity and one rounding rule. The OK button only closes the
' form, and the help button opens a fixed help topic.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports CalteNor.StromaSuperGrid
Imports CalteNor.StromaSuperGrid.Columns

Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math

Imports UUBase.Common

Public Class MeshPropertiesForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Grid data source, never Nothing: a null sequence becomes an empty list, so the grid shows no
    ''' rows instead of failing.
    ''' </summary>
    Private _lstMeshes As BindingList(Of AegisMesh)
    ''' <summary>
    ''' True only when the settings, their active project and that project's Metric flag are all
    ''' present and set; a missing settings object or project gives False, the same as a non-metric
    ''' project.
    ''' </summary>
    Private _bDisplayBaseUnits As Boolean

    ''' <summary>
    ''' The meshes listed under the given title, in the project's units (metric shows base units).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, meshes As IEnumerable(Of AegisMesh), title As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' ToList takes a snapshot, so meshes added to or removed from the caller's sequence later
        ' do not appear in the grid.
        _lstMeshes = New BindingList(Of AegisMesh)(If(meshes Is Nothing, New List(Of AegisMesh), meshes.ToList()))
        ' Must be set here, because Form_Shown reads it while building the unit columns.
        _bDisplayBaseUnits = globalSettings IsNot Nothing AndAlso globalSettings.ActiveProject IsNot Nothing AndAlso globalSettings.ActiveProject.Metric
        Me.Text = title
        ' Columns are created on Shown rather than here, so the fields set above must be ready
        ' before the form is displayed.
        AddHandler Me.Shown, AddressOf Form_Shown
        AddHandler Me.HelpButtonClicked, AddressOf MeshPropertiesForm_HelpButtonClicked
    End Sub

    ''' <summary>
    ''' Builds the whole grid: selection mode, shared unit converters and rounding, data source,
    ''' then 28 columns in a fixed order (7 general, 6 extents, 3 editable, 12 hidden).
    ''' </summary>
    Public Sub Form_Shown(sender As Object, e As EventArgs)
        Dim extentConverter As UnitConverter
        Dim volumeUnitConverter As UnitConverter
        Dim roundingProvider As Rounding
        Dim typeColumn As GridColumn
        Dim sizeColumn As ColumnDouble

        ' Selecting a cell highlights its whole row.
        StromaGridProperties.PrimaryGrid.SelectionGranularity = SelectionGranularity.RowWithCellHighlight
        ' One metre-to-foot converter serves all six extent columns, so changing it here changes
        ' all of them at once.
        extentConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
        volumeUnitConverter = New VolumeConverter(Volume.Unit.CubicMeter, Volume.Unit.CubicFoot)
        ' Rounds to the nearest multiple of 0.001, so a value of 1.23456 would appear as 1.235.
        roundingProvider = New Rounding(Rounding.RoundingOptions.Nearest, 0.001)
        ' Set before any column is added; each column below is then appended after the assignment.
        StromaGridProperties.DataSource = _lstMeshes

        ' visible columns
        typeColumn = New GridColumn(My.Resources.UI_Strings.str_Type1) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
        ' The first seven columns are read-only, and the first five of them stretch to fill the
        ' width of the grid.
        StromaGridProperties.PrimaryGrid.Columns.Add(typeColumn)
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Group_Name) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Name1) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Points) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Triangles) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill})
        ' Byte size gets no unit converter or rounding; only its width adapts to the cell
        ' contents.
        sizeColumn = New ColumnDouble(My.Resources.UI_Strings.str_Size_Bytes) With {.DataPropertyName = "", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65}
        StromaGridProperties.PrimaryGrid.Columns.Add(sizeColumn)
        ' Volume is the only column using the cubic-metre-to-cubic-foot converter, and it follows
        ' the same base-unit flag as the extents.
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_Volume) With {.DataPropertyName = "", .UnitConverter = volumeUnitConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 100, .DisplayUnitsInHeader = True})

        ' extents
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_min2) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})
        ' All six extent columns share the same converter, rounding rule, 65-pixel minimum width
        ' and base-unit flag, so they stay consistent with each other.
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_max2) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_min3) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_max3) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_min4) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnDouble(My.Resources.UI_Strings.str_max4) With {.DataPropertyName = "", .UnitConverter = extentConverter, .DisplayBaseUnits = _bDisplayBaseUnits, .RoundingProvider = roundingProvider, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .MinimumWidth = 65, .DisplayUnitsInHeader = True})

        ' editable display settings
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Visible) With {.DataPropertyName = "", .EditorType = GetType(GridCheckBoxXEditControl)})
        ' This column, the one before it and the colour picker are the only columns not marked
        ' ReadOnly.
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Is_Transparent) With {.DataPropertyName = "", .EditorType = GetType(GridCheckBoxXEditControl)})
        ' The colour column fills the remaining width, as the first five general columns do.
        StromaGridProperties.PrimaryGrid.Columns.Add(New ColumnColorPicker(My.Resources.UI_Strings.str_Color) With {.DataPropertyName = "", .AutoSizeMode = ColumnAutoSizeMode.Fill})

        ' hidden columns
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        ' Twelve hidden columns in total, each added with Visible set to False.
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
        StromaGridProperties.PrimaryGrid.Columns.Add(New GridColumn() With {.DataPropertyName = "", .Visible = False})
    End Sub

    ''' <summary>
    ''' Only closes the form; this handler performs no separate apply or validation step.
    ''' </summary>
    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Close()
    End Sub

    Private Sub MeshPropertiesForm_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        ' Opens the help topic by its fixed ID; the CancelEventArgs argument is not used.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_PROPERTIES)
    End Sub

End Class
