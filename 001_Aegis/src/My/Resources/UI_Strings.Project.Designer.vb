Namespace My.Resources

    ' Strings of the project model, its commands and the settings backup, under plain keys.
    Partial Public Class UI_Strings

        Public Shared ReadOnly Property CannotExecuteCommand() As String
            Get
                Return ResourceManager.GetString("CannotExecuteCommand", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ExceptionInvalidUndoState() As String
            Get
                Return ResourceManager.GetString("ExceptionInvalidUndoState", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property INT_CantCreateCharge() As String
            Get
                Return ResourceManager.GetString("INT_CantCreateCharge", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Settings() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Settings", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_RingRepository() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_RingRepository", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Legend() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Legend", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_ReportImages() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_ReportImages", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Mine() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Mine", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Supplier() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Supplier", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_DrillRig() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_DrillRig", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Explosive() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Explosive", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Rock() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Rock", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Primer() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Primer", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_Detonator() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_Detonator", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Aegis_settings_folder_CostModels() As String
            Get
                Return ResourceManager.GetString("str_Aegis_settings_folder_CostModels", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Command_cannot_execute() As String
            Get
                Return ResourceManager.GetString("str_Command_cannot_execute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_General_Description_New_Value_Too_Small_Some_Charge_Diameters() As String
            Get
                Return ResourceManager.GetString("str_General_Description_New_Value_Too_Small_Some_Charge_Diameters", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_General_Description_New_Value_Too_Small_Some_Charge_Lengths() As String
            Get
                Return ResourceManager.GetString("str_General_Description_New_Value_Too_Small_Some_Charge_Lengths", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NoCodeMessageError() As String
            Get
                Return ResourceManager.GetString("str_NoCodeMessageError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_NothingToDo() As String
            Get
                Return ResourceManager.GetString("str_NothingToDo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_DeleteBlast_BlastMustBeLinkedToScenario() As String
            Get
                Return ResourceManager.GetString("str_Scenario_DeleteBlast_BlastMustBeLinkedToScenario", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_DeleteBlast_BlastMustBeNonNothing() As String
            Get
                Return ResourceManager.GetString("str_Scenario_DeleteBlast_BlastMustBeNonNothing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Scenario_DeleteBlast_ScenarioMustBeNonNothing() As String
            Get
                Return ResourceManager.GetString("str_Scenario_DeleteBlast_ScenarioMustBeNonNothing", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_There_was_no_previous_backup_and() As String
            Get
                Return ResourceManager.GetString("str_There_was_no_previous_backup_and", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undo() As String
            Get
                Return ResourceManager.GetString("str_Undo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undo_Sequence_failed() As String
            Get
                Return ResourceManager.GetString("str_Undo_Sequence_failed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Undo_attempted_when_command_not_executed() As String
            Get
                Return ResourceManager.GetString("str_Undo_attempted_when_command_not_executed", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property General_CanExecuteReturnedFalse() As String
            Get
                Return ResourceManager.GetString("General_CanExecuteReturnedFalse", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ex_CommandValidationError() As String
            Get
                Return ResourceManager.GetString("ex_CommandValidationError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ErrorOnUndo() As String
            Get
                Return ResourceManager.GetString("ErrorOnUndo", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property ErrorOnExecute() As String
            Get
                Return ResourceManager.GetString("ErrorOnExecute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property BlastMustHaveCharges() As String
            Get
                Return ResourceManager.GetString("BlastMustHaveCharges", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property UIHelper_RingFlagBlockHolePattern() As String
            Get
                Return ResourceManager.GetString("UIHelper_RingFlagBlockHolePattern", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
