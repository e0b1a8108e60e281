Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' The break workbook's reflection calculator, on the program's database and display units; a saved one (a
    ''' workbook opened) on its own controller.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As ReflectionController = Nothing)
        ' The base constructor runs first, so the global settings are in place before any of the
        ' view's own setup runs.
        MyBase.New(globalSettings)
        ' A supplied controller is attached before anything reads the Controller property;
        ' otherwise that property would create and attach a fresh controller, and the supplied one
        ' would be ignored.
        If controller IsNot Nothing Then Attach(controller)
        InitializeComponent()
        InitializeView()
        InitializeUnitInputs()
        FinishBinding()
        AddHandler btn_increase_digits.Click, AddressOf btn_increase_digits_Click
        AddHandler btn_help.Click, AddressOf btn_showHelpRockFrac_click
        AddHandler btn_open_rock.Click, AddressOf btn_open_ore_Click
        AddHandler btn_open_explosive_calculator.Click, AddressOf btn_open_explosive_calculator_Click
        ' Copying for Excel separates names and values with a tab, while the CSV copy below uses a
        ' semicolon.
        AddHandler btn_copy.CopyExcelClick, Sub(s, e) CopyReflectionStatsToClipboard(ControlChars.Tab)
        AddHandler btn_copy.CopyCSVClick, Sub(s, e) CopyReflectionStatsToClipboard(";"c)
        AddHandler btn_options.FurtherOptionsClicked, AddressOf btn_chart_settings_Click
        AddHandler btn_options.MetricUnitsClick, AddressOf ApplyUnitSelection
        AddHandler btn_options.ImperialUnitsClick, AddressOf ApplyUnitSelection
        AddHandler btn_options.ProjectUnitsClick, AddressOf ApplyUnitSelection
        AddHandler btn_options.ControlSpecificUnitsClick, AddressOf ApplyUnitSelection
        ' Markers added on the chart go into the controller's list, and a new original reflection
        ' point replaces the controller's marker.
        AddHandler DoubleLogChartControl1.MarkerAdded, AddressOf item_MarkerAdded
        AddHandler DoubleLogChartControl1.OriginalReflectionPointAdded, AddressOf OnReflectionPointMarkerAdded
        AddHandler DoubleLogChartControl1.PropertyChanged, AddressOf ChartPropertyChanged
        AddHandler HyperbolaChart1.PropertyChanged, AddressOf HyperbolaChartPropertyChanged
        ' This first refresh runs only after every handler is attached, so the view shows the
        ' controller's current state as soon as it is built.
        OnModelChanged(Me, EventArgs.Empty)
    End Sub

End Class
