' Displays a rock passed in at construction through the embedded SelectedRockView1, without
' editing. Toolbar handlers change the view controller's decimal digits, trailing zeros and units,
' then pass the resulting setting to form-wide helpers with this form. Copy handlers put the
' view's data on the clipboard as delimited text. The save button sends the displayed rock to the
' active repository's rock collection.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Enumerations
Imports UUBase.Common.Core
Imports UUBase.Extensions

Namespace DBAdmin.Ore
    Public Class OreReadonlyView
        ''' <summary>
        ''' Shows the rock, read-only, with the button that adds it to the database.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As Rock)
            InitializeComponent()
            ' Kept so the save handler can reach the active repository later.
            _global = globalSettings
            SelectedRockView1.SelectedRock = item
        End Sub

        ''' <summary>
        ''' Reads the rock from the view each time instead of storing its own copy.
        ''' </summary>
        Public ReadOnly Property Rock() As Rock
            Get
                Return SelectedRockView1.SelectedRock
            End Get
        End Property

        Private Sub _showhelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_help.Click
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ROCKS_WINDOW)
        End Sub

        Private Sub _increaseDigits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
            Me.SelectedRockView1.Controller.IncreaseDecimalDigits()
            ' The digit count is read back from the controller after the change, so the helper
            ' applies the controller's value rather than a count worked out here.
            ChangeNumberOfDecimals(Me, Me.SelectedRockView1.Controller.NumDecimalDigits)
        End Sub

        Private Sub _decreaseDigits(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
            Me.SelectedRockView1.Controller.DecreaseDecimalDigits()
            ChangeNumberOfDecimals(Me, Me.SelectedRockView1.Controller.NumDecimalDigits)
        End Sub

        Private Sub _toggleshowtrailingzeros(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
            ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
        End Sub

        ''' <summary>
        ''' One handler serves all four unit choices; the per-control unit selectors are shown only
        ''' when control-specific units are chosen.
        ''' </summary>
        Private Sub _unitsUpdatedHandler(ByVal e As System.EventArgs) Handles btn_options.MetricUnitsClick, btn_options.ImperialUnitsClick, btn_options.ProjectUnitsClick, btn_options.ControlSpecificUnitsClick
            Me.SelectedRockView1.Units = btn_options.Units
            ShowUnitSelectors(Me, btn_options.Units = UnitEnumerations.DisplayUnitType.ControlSpecificUnits)
        End Sub

        Private Sub _ok(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        ''' <summary>
        ''' Plain copy and the Excel option share the tab delimiter.
        ''' </summary>
        Private Sub _copy(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
            Me.SelectedRockView1.CompileDataToDelimitedFormat(ControlChars.Tab, False).CopyDataToClipboard()
        End Sub

        ''' <summary>
        ''' The CSV option uses a semicolon, not a comma, as its delimiter.
        ''' </summary>
        Private Sub _copycsv(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.CopyCSVClick
            Me.SelectedRockView1.CompileDataToDelimitedFormat(";"c, False).CopyDataToClipboard()
        End Sub

        Private Sub _save_to_db(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_to_db.Click
            ' The settings and this form are passed along with the rock and the target collection.
            DatabaseDialogHelpers(Of UUBase.Common.Core.Rock).AddItemToDatabase(_global.ActiveRepository.Rocks, _global, Me, SelectedRockView1.SelectedRock)
        End Sub
    End Class
End Namespace
