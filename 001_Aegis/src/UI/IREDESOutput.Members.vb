Imports System.ComponentModel
Imports IREDES.Core

Namespace UI
Partial Public Class IREDESOutput

    ' The members the other pieces of the drill-plan export window use and none of them holds:
    ' its constructor, the stopes it offers, the previews of the rings picked (SelectedRings),
    ' the NAV labels' backing fields and the coordinate-system and file-name helpers.

    Private _global As GlobalSettings

    ''' <summary>The stopes whose rings the tree offers.</summary>
    Private allStopes As List(Of Stope)

    ''' <summary>Set while a ring node's check spreads to its children, so AfterCheck does not recurse.</summary>
    Private isCheckingRingNodes As Boolean

    Private LeftLabelName As String
    Private RightLabelName As String

    ''' <summary>What the stope box shows when no stope name is given.</summary>
    Private Const _StopeNameBlank As String = ""

    ''' <summary>When set, OK keeps the rings in the project's units even if "convert to imperial" is checked.</summary>
    Private rollbackOnOk As Boolean

    ''' <summary>The left-handed convention picked last (its radio buttons set it).</summary>
    Private _displayTransformation As Ring.Transformation

    ''' <summary>Set while a convention is being applied, so the radio buttons it checks do not apply theirs.</summary>
    Private _applyingConvention As Boolean

    ''' <summary>
    ''' The export window of the stopes' rings, drawn in the theme's gradient; the settings give
    ''' the project (its units and void meshes).
    ''' </summary>
    Public Sub New(stopes As List(Of Stope), gradientStartColor As Color, gradientEndColor As Color, globalSettings As GlobalSettings)
        InitializeComponent()
        _global = globalSettings
        allStopes = stopes
        TableLayoutPanel1.StartColor = gradientStartColor
        TableLayoutPanel1.EndColor = gradientEndColor
        RingTreeView.CheckBoxes = True
        LoadStopeRings()
        CreateDrillDataGridControl()
        AddHandler Load, AddressOf IREDESOutput_Load
        AddHandler FormClosed, AddressOf IREDESOutput_FormClosed
        AddHandler BrowseForFolderButton.Click, AddressOf BrowseOutputButton_Click
        AddHandler PrefixTextBox.Validating, AddressOf PrefixTextBox_Validating
    End Sub

    ''' <summary>The convention's radio button is checked and every ring picked takes the convention.</summary>
    Private Sub SetRingCoordinateConvention(convention As Ring.Transformation)
        If _applyingConvention Then Return
        _applyingConvention = True
        Try
            SelectTransformation2(convention)
            ApplyTransformationToRings(convention)
        Finally
            _applyingConvention = False
        End Try
    End Sub

    ''' <summary>The left-handed convention picked becomes the rings' convention.</summary>
    Private Sub ToggleCoordinateDisplay()
        Me.RingCoordinateConvention = _displayTransformation
        RingPreview()
    End Sub

    ''' <summary>The file names follow the options; OK is enabled once a folder and a ring are chosen.</summary>
    Private Sub ToggleHoleLines()
        If SelectedRings Is Nothing Then Return
        UpdateExportFileNames()
        UpdateOKButtonState()
    End Sub

    ''' <summary>Each preview's name is made again from the prefix, the stope (when asked), the ring and the suffix.</summary>
    Private Sub UpdateExportFileNames()
        SetRingFileNames(SelectedRings, SeparateSlotsCheckBox.Checked)
    End Sub

    Private Sub SetRingFileNames(previews As BindingList(Of FileNamePreview), separateSlotHoles As Boolean)
        If previews Is Nothing Then Return
        For Each preview In previews
            preview.IncludeStopeInName = PrefixWithStopeName
            preview.Prefix = PrefixTextBox.Text
            preview.Suffix = SuffixTextBox.Text
            preview.UpdateName()
        Next
    End Sub

    ''' <summary>The previews with their rings in feet (coordinates) and inches (diameters), under the same names.</summary>
    Private Function SetFilenames(previews As BindingList(Of FileNamePreview)) As BindingList(Of FileNamePreview)
        If previews Is Nothing OrElse previews.Count = 0 Then Return previews
        Dim feet As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet)
        Dim inches As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeters, UUBase.Common.Math.Units.Length.Unit.Inches)
        Dim converted As New BindingList(Of FileNamePreview)
        For Each preview In previews
            Dim metricRing = preview.Ring
            Dim imperialRing As New Ring(metricRing.Name, metricRing.RingPlane.normal, ConvertVersion3Points(metricRing.Origin, feet))
            If metricRing.AlternateTransformationOrigin IsNot Nothing Then imperialRing.AlternateTransformationOrigin = ConvertVersion3Points(metricRing.AlternateTransformationOrigin, feet)
            For Each metricHole In metricRing.Holes
                imperialRing.Holes.Add(New Hole(metricHole.HoleID, metricHole.Name, ConvertVersion3Points(metricHole.Collar, feet), ConvertVersion3Points(metricHole.Toe, feet),
                                                inches.ConvertFromBase(metricHole.Diameter), metricHole.Surveyed, ConvertVersion3Points(metricHole.Pivot, feet)))
            Next
            imperialRing.TransformationType = metricRing.TransformationType
            converted.Add(New FileNamePreview(preview.Stope, imperialRing, preview.IncludeStopeInName) With {.Prefix = preview.Prefix, .Suffix = preview.Suffix})
        Next
        Return converted
    End Function

    ''' <summary>The comment written in the drill plan as its generator (the program's name is not written).</summary>
    Private Function UseIsoCenter() As String
        Return String.Empty
    End Function

End Class
End Namespace
