' Lets the user pick which parts of an opened settings backup to restore, and then restores them
' through the RestoreSettings object passed in. A radio button switches between two modes. In full
' mode, only the "all user settings" and "entire database" boxes are usable. In selective mode,
' only the per-category boxes are usable, and each one only if the backup holds that category. OK
' asks for confirmation, runs the chosen restore calls and closes the form. The FormClosed handler
' then shows a completion message only for an OK result.
#Region " Imports "

Imports CalteNor.Common
Imports CalteNor

#End Region

Public Class RestoreSettingsForm

#Region " Non-Public Members "

    ''' <summary>
    ''' The backup being restored, assigned once in the constructor; its Has flags drive which boxes
    ''' are enabled, and its methods do the restoring.
    ''' </summary>
    Private rs As RestoreSettings
    ''' <summary>
    ''' Guards against CheckedChanged events raised inside InitializeComponent, before rs is
    ''' assigned; every branch of UpdateEnabledStatusForCheckBoxes reads rs, so running it then
    ''' would dereference Nothing.
    ''' </summary>
    Private initFinished As Boolean = False

    ''' <summary>Chooses what to restore from the opened settings backup.</summary>
    Public Sub New(globalSettings As GlobalSettings, restoreSettings As RestoreSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' rs must be set before initFinished is raised and the box states are first computed.
        rs = restoreSettings
        initFinished = True
        UpdateEnabledStatusForCheckBoxes()
        ' The completion message is shown here, after the form has closed, rather than in the OK
        ' click handler.
        AddHandler FormClosed, AddressOf ModalFormClosed
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub ModalFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' Cancel (abort button) and Abort (confirmation declined) both skip the message.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Processes pending window messages before the modal message box opens.
            Application.DoEvents()
            MessageBox.Show(Me, My.Resources.UI_Strings.str_Settings_restored, My.Resources.UI_Strings.str_Restoration_Complete)
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this button gains and when it loses the check, so switching
    ''' modes either way refreshes the boxes.
    ''' </summary>
    Private Sub AllSettingsRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllSettingsRadioButton.CheckedChanged
        If initFinished Then UpdateEnabledStatusForCheckBoxes()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles abortButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        ' The default button is No, so pressing Enter at the prompt declines; declining yields
        ' Abort rather than Cancel.
        If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_restore_the, My.Resources.UI_Strings.str_Restore_User_Settings, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            RestoreSettings()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End If
        Me.Close()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' For example, in full mode with a backup lacking a full database, only
    ''' RestoreAllUserSettingsCheckBox is enabled. In selective mode with a backup holding only
    ''' mines, only MinesCheckBox is enabled.
    ''' </summary>
    Private Sub UpdateEnabledStatusForCheckBoxes()
        RestoreAllUserSettingsCheckBox.Enabled = AllSettingsRadioButton.Checked
        RestoreEntireDatabaseCheckBox.Enabled = AllSettingsRadioButton.Checked AndAlso rs.HasFullDatabase
        ReportTemplatesCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasReportTemplates
        GalleryItemsCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasReportGalleryItems
        SlotTemplatesCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasSlotTemplates
        LegendTemplatesCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasLegendTemplates
        CostModelsCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasCostModels
        CreateNewRingSetSettingsCheckbox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasCreateNewRingSetSettings
        MinesCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasMines
        SuppliersCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasSuppliers
        DrillsCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasDrillRigs
        ExplosivesCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasExplosives
        RocksCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasRocks
        PrimersCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasPrimers
        DetonatorsCheckBox.Enabled = Not AllSettingsRadioButton.Checked AndAlso rs.HasDetonators

    End Sub

    ''' <summary>
    ''' Each action needs its box both Checked and Enabled, so a box left checked from the other
    ''' mode, or for a category the backup lacks, is ignored.
    ''' </summary>
    Private Sub RestoreSettings()
        If AllSettingsRadioButton.Checked Then
            ' Restore the full configuration
            If RestoreAllUserSettingsCheckBox.Checked AndAlso RestoreAllUserSettingsCheckBox.Enabled Then
                rs.RestoreAllSettings()
            End If

            If RestoreEntireDatabaseCheckBox.Checked Then
                If RestoreEntireDatabaseCheckBox.Enabled Then
                    rs.RestoreFullDatabase()
                End If
            End If
        Else
            ' Restore current configuration
            If ReportTemplatesCheckBox.Checked AndAlso ReportTemplatesCheckBox.Enabled Then
                rs.RestoreAllReportTemplates()
            End If

            If GalleryItemsCheckBox.Checked AndAlso GalleryItemsCheckBox.Enabled Then
                rs.RestoreReportGalleryItems(True)
            End If
            If SlotTemplatesCheckBox.Checked AndAlso SlotTemplatesCheckBox.Enabled Then
                ' The slot templates box restores both slot patterns and legacy slot templates, in
                ' that order.
                rs.RestoreSlotPatterns()
                rs.RestoreLegacySlotTemplates(True)
            End If

            If LegendTemplatesCheckBox.Checked AndAlso LegendTemplatesCheckBox.Enabled Then
                rs.RestoreLegendTemplates(True)
            End If

            If CostModelsCheckBox.Checked AndAlso CostModelsCheckBox.Enabled Then
                rs.RestoreCostModels()
            End If

            If CreateNewRingSetSettingsCheckbox.Checked AndAlso CreateNewRingSetSettingsCheckbox.Enabled Then
                rs.RestoreCreateNewRingSetSettings()
            End If

            If MinesCheckBox.Checked Then
                If MinesCheckBox.Enabled Then
                    rs.AddMineItems(False)
                End If
            End If
            If SuppliersCheckBox.Checked AndAlso SuppliersCheckBox.Enabled Then
                rs.AddSupplierItems(False)
            End If
            If DrillsCheckBox.Checked AndAlso DrillsCheckBox.Enabled Then
                rs.AddDrillItems(False)
            End If
            If ExplosivesCheckBox.Checked AndAlso ExplosivesCheckBox.Enabled Then
                rs.AddExplosiveItems(False)
            End If
            If RocksCheckBox.Checked AndAlso RocksCheckBox.Enabled Then
                rs.AddRockItems(False)
            End If
            If PrimersCheckBox.Checked AndAlso PrimersCheckBox.Enabled Then
                rs.AddPrimerItems(False)
            End If
            If DetonatorsCheckBox.Checked AndAlso DetonatorsCheckBox.Enabled Then
                rs.AddDetonatorItems(False)
            End If

            ' The item additions above are saved with one call at the end. This test reads Checked
            ' only, so the save runs whenever any of these boxes is checked, regardless of
            ' Enabled.
            If MinesCheckBox.Checked OrElse SuppliersCheckBox.Checked OrElse DrillsCheckBox.Checked OrElse ExplosivesCheckBox.Checked OrElse RocksCheckBox.Checked OrElse PrimersCheckBox.Checked OrElse DetonatorsCheckBox.Checked Then
                rs.SaveDatabaseChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the general help topic; its signature matches a CancelEventArgs handler.
    ''' </summary>
    Private Sub OpenHelp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_HELP)
    End Sub

#End Region

End Class
