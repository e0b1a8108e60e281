' Displays one explosive record in a form that cannot edit it, handing all display state to the
' embedded SelectedExplosiveView1 and its controller. Toolbar handlers change decimal digits,
' trailing zeros or units on that view, then apply the setting to every control on the form. The
' stored global settings supply the repository for saving and feed the pattern calculator.
Imports DevComponents.DotNetBar
Imports UUBase.Extensions
Imports Aegis.TopicIds

Namespace DBAdmin.Explosive
Public Class ExplosiveReadonlyView

    ''' <summary>
    ''' Shows the explosive, read-only, with the button that adds it to the database.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Explosive)
        InitializeComponent()
        ' Saving and the pattern calculator both read this field, so it has to be set here, before
        ' any button can fire.
        _global = globalSettings
        SelectedExplosiveView1.SelectedExplosive = item
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Reads the record back from the view, so it returns whatever the view currently holds.
    ''' </summary>
    Public ReadOnly Property Explosive As UUBase.Common.Core.Explosive
        Get
            Return SelectedExplosiveView1.SelectedExplosive
        End Get
    End Property
#End Region

#Region "Event Handlers"
    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(HelpTopicIds.IDH_TOPIC_EXPLOSIVE_WINDOW)
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        SelectedExplosiveView1.Controller.IncreaseDecimalDigits()

        ' The controller has to change first, because this form-wide update reads its new digit
        ' count. Swapping the two calls would apply the old value.
        ChangeNumberOfDecimals(Me, SelectedExplosiveView1.Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        SelectedExplosiveView1.Controller.DecreaseDecimalDigits()

        ChangeNumberOfDecimals(Me, SelectedExplosiveView1.Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_options_ShowTrailingZerosCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ' Every control on the form takes the menu's current check state, not a toggled copy of
        ' it.
        ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub OnCopyToExcelClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
        ' Both the plain copy click and the Excel entry produce tab-separated text.
        Dim tsv = SelectedExplosiveView1.CompileDataToDelimitedFormat(ControlChars.Tab, False)
        tsv.CopyDataToClipboard()
    End Sub

    Private Sub btn_copy_CopyCSVClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.CopyCSVClick
        ' The CSV variant separates fields with a semicolon, not a comma.
        Dim csv = SelectedExplosiveView1.CompileDataToDelimitedFormat(";"c, False)
        csv.CopyDataToClipboard()
    End Sub

    Private Sub btn_pattern_calculator_Click(sender As Object, e As EventArgs) Handles btn_pattern_calculator.Click
        ' The Using block disposes the calculator once its modal ShowDialog returns.
        Using VODdialog As New VODPatternCalculatorForm(Me._Global, Me.Explosive, Double.NaN)
            VODdialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn_save_to_db_Click(sender As Object, e As EventArgs) Handles btn_save_to_db.Click
        ' Adds the view's current record to the active repository's explosive collection.
        DatabaseDialogHelpers(Of UUBase.Common.Core.Explosive).AddItemToDatabase(
                Me._Global.ActiveRepository.Explosives,
                Me._Global, Me, SelectedExplosiveView1.SelectedExplosive)
    End Sub

    ''' <summary>
    ''' One handler serves all four unit choices. It reads the chosen unit from btn_options, not
    ''' from the event that fired.
    ''' </summary>
    Private Sub btn_options_MetricUnitsClick(ByVal e As System.EventArgs) Handles btn_options.MetricUnitsClick,
btn_options.ImperialUnitsClick, btn_options.ProjectUnitsClick, btn_options.ControlSpecificUnitsClick
        SelectedExplosiveView1.Units = btn_options.Units

        ' Per-control unit selectors are shown only for Control_Specific.
        ShowUnitSelectors(Me, btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Control_Specific)
    End Sub
#End Region
End Class
End Namespace
