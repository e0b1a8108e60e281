Partial Public Class ReflectionViewControl
    Inherits ControlledControl

    ''' <summary>
    ''' The reflection (stress distribution) calculator the start screen opens. The layout is built
    ''' first; setting the settings then fills the scaling combo and the unit inputs. A saved step (a workbook
    ''' opened) is shown on its own controller.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As ReflectionViewController = Nothing)
        MyBase.New()
        If controller IsNot Nothing Then Attach(controller)
        InitializeComponent()
        Me.GlobalSettings = globalSettings

        AddHandler Me.Load, AddressOf ReactiveControl1_Load
        AddHandler ScalingCombo.SelectedIndexChanged, AddressOf ScalingCombo_SelectedIndexChanged
        AddHandler btn_show_additional_values.CheckedChanged, AddressOf btn_show_additional_values_CheckedChanged
        AddHandler DoubleLogChartControl1.MarkerAdded, AddressOf DoubleLogChartControl1_MarkerAdded
    End Sub

End Class
