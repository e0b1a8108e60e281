''' <summary>
''' The overlap calculator of the break workbook: the break radius and the pattern's spacing and
''' burden, or the overlaps wanted along either axis, in; the other values of the pattern and its
''' staggering out, shown in the overlapping circles figure as they change.
''' </summary>
Public Class OverlapCalculatorView
    Inherits UserControl

    Private ReadOnly _controller As OverlapCalculatorController
    Private ReadOnly _global As GlobalSettings
    Private ReadOnly _figure As New CircleOverlapFigure With {.Dock = DockStyle.Fill}
    Private ReadOnly _radius As New TextBox
    Private ReadOnly _spacing As New TextBox
    Private ReadOnly _burden As New TextBox
    Private ReadOnly _spacingOverlap As New TextBox
    Private ReadOnly _burdenOverlap As New TextBox
    Private ReadOnly _calculateSpacingOverlap As New CheckBox With {.Text = My.Resources.UI_Strings.str_Overlap_Calculate, .AutoSize = True}
    Private ReadOnly _calculateBurdenOverlap As New CheckBox With {.Text = My.Resources.UI_Strings.str_Overlap_Calculate, .AutoSize = True}
    Private ReadOnly _staggered As New CheckBox With {.Text = My.Resources.UI_Strings.str_Overlap_Staggered, .AutoSize = True, .Enabled = False}

    ''' <summary>A new calculator, or a saved one (a workbook opened).</summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As OverlapCalculatorController = Nothing)
        _global = globalSettings
        _controller = If(controller, New OverlapCalculatorController())
        Text = OverlapCalculatorController.Title
        Name = "OverlapCalculatorView"
        Dim table As New TableLayoutPanel With {.Dock = DockStyle.Left, .Width = 300, .ColumnCount = 3, .AutoSize = True}
        AddRow(table, My.Resources.UI_Strings.str_Overlap_Break_Radius, _radius, Nothing)
        AddRow(table, My.Resources.UI_Strings.str_Overlap_Spacing, _spacing, Nothing)
        AddRow(table, My.Resources.UI_Strings.str_Overlap_Burden, _burden, Nothing)
        AddRow(table, My.Resources.UI_Strings.str_Overlap_Spacing_Overlap, _spacingOverlap, _calculateSpacingOverlap)
        AddRow(table, My.Resources.UI_Strings.str_Overlap_Burden_Overlap, _burdenOverlap, _calculateBurdenOverlap)
        table.Controls.Add(_staggered)
        Controls.Add(_figure)
        Controls.Add(table)
        Bind(_radius, NameOf(OverlapCalculatorController.BreakRadius))
        Bind(_spacing, NameOf(OverlapCalculatorController.Spacing))
        Bind(_burden, NameOf(OverlapCalculatorController.Burden))
        Bind(_spacingOverlap, NameOf(OverlapCalculatorController.SpacingOverlap), 100)
        Bind(_burdenOverlap, NameOf(OverlapCalculatorController.BurdenOverlap), 100)
        _calculateSpacingOverlap.DataBindings.Add("Checked", _controller, NameOf(OverlapCalculatorController.CalculateSpacingOverlap), False, DataSourceUpdateMode.OnPropertyChanged)
        _calculateBurdenOverlap.DataBindings.Add("Checked", _controller, NameOf(OverlapCalculatorController.CalculateBurdenOverlap), False, DataSourceUpdateMode.OnPropertyChanged)
        _staggered.DataBindings.Add("Checked", _controller, NameOf(OverlapCalculatorController.Staggered), False, DataSourceUpdateMode.Never)
        AddHandler _controller.CalculationUpdated, AddressOf ShowCalculation
    End Sub

    ''' <summary>The calculation shown.</summary>
    Public ReadOnly Property Controller As OverlapCalculatorController
        Get
            Return _controller
        End Get
    End Property

    Private Shared Sub AddRow(table As TableLayoutPanel, label As String, box As TextBox, calculate As CheckBox)
        table.Controls.Add(New Label With {.Text = label, .AutoSize = True, .Anchor = AnchorStyles.Left})
        table.Controls.Add(box)
        If calculate IsNot Nothing Then table.Controls.Add(calculate) Else table.Controls.Add(New Label With {.AutoSize = True})
    End Sub

    ''' <summary>
    ''' A value typed is taken when the box is left; what cannot be read as a number is not. A box with a scale shows
    ''' the controller's value times it (the overlaps, kept as fractions, in percent) and takes what is typed back.
    ''' </summary>
    Private Sub Bind(box As TextBox, propertyName As String, Optional scale As Double = 1)
        Dim binding = box.DataBindings.Add("Text", _controller, propertyName, True, DataSourceUpdateMode.OnValidation, String.Empty, "0.###")
        If scale <> 1 Then AddHandler binding.Format, Sub(s, e) e.Value = (CDbl(e.Value) * scale).ToString("0.###")
        AddHandler binding.Parse, Sub(s, e)
                                      Dim value As Double
                                      e.Value = If(Double.TryParse(CStr(e.Value), value), value / scale, Double.NaN)
                                  End Sub
    End Sub

    Private Sub ShowCalculation(sender As Object, e As EventArgs)
        _figure.Staggered = _controller.Staggered
        _figure.UpdateValues(_controller.BreakRadius, _controller.Spacing, _controller.Burden, _controller.SpacingOverlap, _controller.BurdenOverlap)
    End Sub

End Class
