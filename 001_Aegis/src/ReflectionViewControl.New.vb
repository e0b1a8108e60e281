Partial Public Class ReflectionViewControl
    Inherits ControlledControl

    ''' <summary>
    ''' The reflection (stress distribution) calculator the start screen opens. The layout is built
    ''' first; setting the settings then fills the scaling combo and the unit inputs.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New()
        InitializeComponent()
        Me.GlobalSettings = globalSettings

        AddHandler Me.Load, AddressOf ReactiveControl1_Load
        AddHandler ScalingCombo.SelectedIndexChanged, AddressOf ScalingCombo_SelectedIndexChanged
        AddHandler btn_show_additional_values.CheckedChanged, AddressOf btn_show_additional_values_CheckedChanged
        AddHandler DoubleLogChartControl1.MarkerAdded, AddressOf DoubleLogChartControl1_MarkerAdded
    End Sub

End Class
