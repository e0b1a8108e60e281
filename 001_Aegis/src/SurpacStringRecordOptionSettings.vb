' A modal settings dialog for editing Surpac string record descriptions, where the form holds no
' editing state of its own and forwards every action to a controller. The controller is built from
' the supplied options, the descriptions grid and the string number textbox. Tab clicks and
' keyword buttons call into the controller to switch record type or add rows. Closing with OK
' makes the controller save, and a failed save keeps the dialog open, while Cancel closes without
' saving.
Imports System.Windows.Forms
Imports calmeZo.Utilities
Imports DevComponents.DotNetBar

Partial Public Class SurpacStringRecordOptionSettings
    Inherits ChildFormSuperClass
    ''' <summary>
    ''' Set only in the constructor, and every handler below dereferences it, so it must exist
    ''' before any handler can fire.
    ''' </summary>
    Private SurpacStringRecordOptionSettingsController As SurpacStringRecordOptionSettingsController

    Public Sub New(globalSettings As GlobalSettings, options As AvailableSurpacStringRecordOptions)
        InitializeComponent()
        _global = globalSettings
        ' Built before InitializeApplicationVariables because the lambdas wired there call
        ' straight into it.
        SurpacStringRecordOptionSettingsController = New SurpacStringRecordOptionSettingsController(options, StringRecordDescriptionsGrid, StringNumberTextbox)
        InitializeApplicationVariables()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        ' A Cancel result makes OnFormClosing skip the save, so edits are discarded.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' An OK result is what makes OnFormClosing attempt the save.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' Only an OK close saves, so closing by any route that leaves a different result bypasses
        ' saving.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' SaveSettingsToFile returns False on failure, which sets e.Cancel and keeps the form
            ' open so the user can correct the settings and retry.
            e.Cancel = Not SurpacStringRecordOptionSettingsController.SaveSettingsToFile(Me)
        End If
    End Sub
    Private Sub InitializeApplicationVariables()
        ' Turns every tab selection change into a click on the newly selected tab, so the tab
        ' handlers below run whether the tab was chosen by mouse or by code. The lambdas are not
        ' stored, so they stay attached for the form's lifetime.
        AddHandler SuperTabStrip1.SelectedTabChanged, Sub(sender As Object, e As SuperTabStripSelectedTabChangedEventArgs) e.NewValue.RaiseClick()
        ' Each tab is wired to its own controller method. The laser lines tab calls the method for
        ' laser line markers.
        AddHandler HoleCollarsTab.Click, Sub() SurpacStringRecordOptionSettingsController.HoleCollarsTabClicked()
        AddHandler HoleToesTab.Click, Sub() SurpacStringRecordOptionSettingsController.HoleToesTabClicked()
        AddHandler HolePivotsTab.Click, Sub() SurpacStringRecordOptionSettingsController.HolePivotsTabClicked()
        AddHandler HolesTab.Click, Sub() SurpacStringRecordOptionSettingsController.HolesTabClicked()
        AddHandler RingMarkersTab.Click, Sub() SurpacStringRecordOptionSettingsController.RingMarkersTabClicked()
        AddHandler LaserLinesTab.Click, Sub() SurpacStringRecordOptionSettingsController.LaserLineMarkersTabClicked()
        AddHandler ReferenceLineTab.Click, Sub() SurpacStringRecordOptionSettingsController.ReferenceLineTabClicked()
        AddHandler CollarCentroidTab.Click, Sub() SurpacStringRecordOptionSettingsController.CollarCentroidTabClicked()
    End Sub
    Private Sub RemoveDescriptionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveDescriptionButton.Click
        ' Which row is removed is decided by the controller, not by this form.
        SurpacStringRecordOptionSettingsController.RemoveDescriptionRow()
    End Sub
    Private Sub AddNewHeaderInformationButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddDescriptionButton.Click
        ' An empty description adds a blank row for the user to type into, unlike the keyword
        ' buttons below.
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(String.Empty)
    End Sub
    Private Sub DelayButton_Click(sender As Object, e As EventArgs) Handles DelayButton.Click
        ' Each keyword button inserts the matching KeywordParser keyword as a new description row,
        ' so the user does not have to type the keyword text.
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordHoleDelays)
    End Sub
    Private Sub AddStopeNameKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddStopeNameKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordStopeName)
    End Sub
    Private Sub AddRingNameButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddRingNameKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordRingName)
    End Sub
    Private Sub AddRingNumberButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddRingNumberKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordRingNumber)
    End Sub
    Private Sub AddLineNumber_Click(sender As Object, e As EventArgs) Handles AddHoleNumberKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordHoleNumber)
    End Sub
    Private Sub AddHoleDiameter_Click(sender As Object, e As EventArgs) Handles AddHoleDiameterButtonItem.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordHoleDiameter)
    End Sub
    Private Sub AddPointNumberKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddPointNumberKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordPointNumber)
    End Sub
    Private Sub AddUniquePointNumberKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddUniquePointNumberKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordUnqPointNumber)
    End Sub
    Private Sub AddSegmentLengthKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddSegmentLengthKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordSegmentLength)
    End Sub
    Private Sub AddCumulativeSegmentLengthKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddCumulativeSegmentLengthKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordCumulativeSegmentLength)
    End Sub
    Private Sub AddSegmentAzimuthKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddSegmentAzimuthKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordSegmentAzimuth)
    End Sub
    Private Sub AddSegmentDumpKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddSegmentDumpKeywordButton.Click
        ' This button inserts the segment dip keyword.
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordSegmentDip)
    End Sub
    Private Sub AddReferencelineHorizontalOffsetKeywordButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddReferencelineHorizontalOffsetKeywordButton.Click
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordReferenceLineHorizontalOffset)
    End Sub
    Private Sub AddStartEndPointMarkers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartEndPointMarkerButton.Click
        ' Inserts the start and end point marker keyword in the same way as the other keyword
        ' buttons.
        SurpacStringRecordOptionSettingsController.AddNewDescriptionRow(KeywordParser.KeywordStartEndPointMarker)
    End Sub

End Class
