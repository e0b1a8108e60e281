' Holds the designer-side part of a form class: its component container, tooltip and label
' controls, a combo box, and a set of private state covering designed and actual ring sets, ring
' and hole match lists, unit conversion and display thresholds. Public string constants name the
' stored property keys so other code can read and write the same settings. Dispose releases the
' component container before handing off to the base form's disposal.
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Hole
Imports UUBase.Common.Math.Units
Imports UUBase.Common.BindingList

Imports System.ComponentModel
Imports System.IO
Imports UU_IO
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports DevExpress.Utils.Extensions
Imports calmeZo.Utilities
Imports UUBase.Mining

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.UserControls
Imports IREDES
Imports CalteNor.StromaSuperGrid.Columns
Imports Serilog
Imports Serilog.Core
Imports UUBase.BaseImplementation
Imports UUBase.Mining.Math
Imports DevComponents.DotNetBar
Imports DevComponents
Imports CalteNor
Imports UUBase.Mining.Core


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm, UUBase.Common.BindingList.INotifyPropertyChangedNotification

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    ''' <summary>
    ''' Declared WithEvents, so any method with a Handles clause on this field is attached
    ''' automatically whenever the field is assigned, and detached when it is reassigned.
    ''' </summary>
    Friend WithEvents cbo_copy_charges As CalteNor.EnumerationComboBox

#Region " Members "
    ''' <summary>
    ''' Both events are bound to the interface's members through Implements, so a handler attached
    ''' through an interface reference receives these same events.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification.PropertyChanged
    Public Event PropertyChanging As UUBase.Common.BindingList.INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification.PropertyChanging

    ''' <summary>
    ''' Shared style objects held per instance so grid rows can reuse them rather than build a new
    ''' Background each time.
    ''' </summary>
    Private Right As Background
    Private Left As Background
    Private Both As Background
    Private None As Background
    Private SurveyedBackground As Background
    Private PlannedBackground As Background

    Private _aegisMeshesDesigned As List(Of AegisMesh)
    Private _aegisMeshDesignedHoles As List(Of AegisMesh)
    Private _aegisMeshesActual As List(Of AegisMesh)
    Private _aegisMeshDesignedRings As List(Of AegisMesh)


    Private _scenario As Scenario
    Private _project As Project

    ''' <summary>
    ''' Designed and actual data are kept as separate ring sets, with a third for the items read
    ''' from the source.
    ''' </summary>
    Private _designedRings As RingSet
    Private _selectedScenario As Scenario
    Private _designedHoles As RingSet
    Private _actualRings As RingSet
    Private _actualHoles As RingSet
    Private _itemsInSource As RingSet

    Private _actualHolesListUnused As List(Of UUBase.Common.Core.Hole)
    Private _errorRings As List(Of RingEntity)
    Private _sectionNames As List(Of String)

    Private _reader As UU_IO.AbstractRingReader

    ''' <summary>
    ''' Internal flags; the two coordinate-type flags are kept apart from the origin and type change
    ''' flags.
    ''' </summary>
    Private _changeOrigin As Boolean
    Private _changeType As Boolean
    Private _isChangingCoordType As Boolean
    Private _isLockChangingCoordType As Boolean

    Private SurveyedToDesignedFlipper As SurveyedHoles_Matcher

    Private holeMatchingBindingSource As StromaBindingList(Of Object)
    Private holeMatchingMasterBindingSource As StromaBindingList(Of Aegis.SureveyedHoles.RingMatch)

    ''' <summary>
    ''' Each ring match keys its own list of hole matches, so a ring's list can be found again from
    ''' its master row.
    ''' </summary>
    Private holeMatchingMasterStyles As Dictionary(Of Aegis.SureveyedHoles.RingMatch, StromaBindingList(Of Aegis.SureveyedHoles.HoleMatch))

    Private _holeMatchingLastMasterRow As Aegis.SureveyedHoles.RingMatch
    ''' <summary>
    ''' Keyed by the same ring match objects, so lookups depend on keeping those instances rather
    ''' than equal copies.
    ''' </summary>
    Private holeMatchingLastMasterBindingSource As Dictionary(Of Aegis.SureveyedHoles.RingMatch, StromaBindingList(Of Object))

    Private SourceScenarioFilename As String
    Private SourceRingSetName As String
    Private SourceStopeName As String
    Private ActiveSourceRingSetName As String
    Private SourceRingSetDescription As String

    ''' <summary>
    ''' Fixed bounds of 0.0001 and 10000.0; being Const, they are fixed when the code is built and
    ''' cannot change at run time.
    ''' </summary>
    Private Const MinimumThreshold As Double = 0.0001
    Private Const MaximumThreshold As Double = 10000.0

    Private _originalToChanged As UnitConverter
    Private _buttonColumn As ColumnButton

    Private _firstColumnResized As Boolean
    Private _secondColumnResized As Boolean

    Private _importFileToastNotification As AegisToastNotification

    ''' <summary>
    ''' Shared, so one logger serves every instance of the form, and assigning it from any instance
    ''' changes it for all.
    ''' </summary>
    Private Shared logger As Serilog.ILogger

    Private _dockingHelper As SurveyedHoles_FileImportForm2.DockingHelper

    ''' <summary>
    ''' Shared ReadOnly means one trace source exists for the type, created when the type is first
    ''' initialised and never replaced.
    ''' </summary>
    Private Shared ReadOnly _traceSource As New System.Diagnostics.TraceSource("TRACE_SOURCE_NAME")

    'Constants to store Project Properties Identifiers 
    Public Const FILENAME_PROPERTY_IDENTIFIER As String = "Filename"
    ''' <summary>
    ''' Public keys, so code outside the form can store and read the same properties under matching
    ''' names.
    ''' </summary>
    Public Const SCENARIO_PROPERTY_IDENTIFIER As String = "SourceScenario"
    Public Const SOURCERINGSET_PROPERTY_IDENTIFIER As String = "SourceRingSet"

    Public Const CAD_PLANNED_HOLE_COLOR_PI As String = "CADPlannedHoleColor"
    Private _plannedHoleColor As System.Drawing.Color
    Public Const CAD_SURVEYED_HOLE_COLOR_PI As String = "CADSurveyedHoleColor"
    Private _surveyedHoleColor As System.Drawing.Color

    ''' <summary>
    ''' Each property key is paired with the private field that holds its value in the form.
    ''' </summary>
    Public Const COLLAR_ERROR_THRESHOLD_PI As String = "CollarErrorThreshold"
    Private _collarErrorThreshold As Double
    Public Const TOE_ERROR_THRESHOLD_PI As String = "ToeErrorThreshold"
    Private _toeErrorThreshold As Double
    Public Const LENGTH_ERROR_THRESHOLD_PI As String = "LengthErrorThreshold"
    Private _lengthErrorThreshold As Double

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Private _useBaseUnits As Boolean

    Public Const TRANSFORMATION_TYPE_PROPERTY_IDENTIFIER As String = "TransformationType"
    Private _transformationType As IREDES.Core.Ring.Transformation

    Public Const TRANSFORMATION_ORIGIN_PROPERTY_IDENTIFIER As String = "TransformationOrigin"
    Private _transformationOrigin As SurveyedHoles_FileImportForm2.OriginType

    Public Const DRILL_HEIGHT_PROPERTY_IDENTIFIER As String = "DrillHeight"
    Private _drillHeight As Double

    ''' <summary>
    ''' Charging choice uses the enumeration defined by the manual import form, so both forms share
    ''' one set of values.
    ''' </summary>
    Private _chargingType As SurveyedHoles_ManualImportForm2.ChargingEnum
    Public Const PI_COPY_CHARGES As String = "CopyCharges"
    Private _copyCharges As Boolean

    ''' <summary>
    ''' Private key, used only inside this form to remember the file type last chosen.
    ''' </summary>
    Private Const LAST_USED_FILE_TYPE_KEY As String = "Surveyed Hole Import - Last Used File type"

#End Region 'Members

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base disposal run even if disposing the components throws.
        Try
            ' Components are released only on an explicit dispose, not from a finalizer, where
            ' managed objects may already be gone; a null container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
