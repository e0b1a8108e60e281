' Strings the tables, charts, graphs and debug tools read from My.Resources (values in Language.resx), and
' one image, a blank placeholder like the program's other images.
Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property Value() As String
            Get
                Return ResourceManager.GetString("Value", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _DisplayBaseUnits() As String
            Get
                Return ResourceManager.GetString("_DisplayBaseUnits", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalculationComment() As String
            Get
                Return ResourceManager.GetString("CalculationComment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Aegis_DoneSaveSuccess() As String
            Get
                Return ResourceManager.GetString("Aegis_DoneSaveSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Aegis_MeshSelectionPromptSingleOnly() As String
            Get
                Return ResourceManager.GetString("Aegis_MeshSelectionPromptSingleOnly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChartName() As String
            Get
                Return ResourceManager.GetString("ChartName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateTime_RoundTrippable() As String
            Get
                Return ResourceManager.GetString("DateTime_RoundTrippable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsAhead() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsAhead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsAheadThickness() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsAheadThickness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsAheadColor() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsAheadColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsAheadDashStyle() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsAheadDashStyle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsBehind() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsBehind", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsBehindThickness() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsBehindThickness", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsBehindColor() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsBehindColor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Debug_LightTableRingsBehindDashStyle() As String
            Get
                Return ResourceManager.GetString("Debug_LightTableRingsBehindDashStyle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DefaultFontName() As String
            Get
                Return ResourceManager.GetString("DefaultFontName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Blast() As String
            Get
                Return ResourceManager.GetString("Dialog_Blast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Blast_PF() As String
            Get
                Return ResourceManager.GetString("Dialog_Blast_PF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Dialog_Slot_Blast() As String
            Get
                Return ResourceManager.GetString("Dialog_Slot_Blast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileXmlAttibuteSurveyLansaren005() As String
            Get
                Return ResourceManager.GetString("FileXmlAttibuteSurveyLansaren005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LegendName() As String
            Get
                Return ResourceManager.GetString("LegendName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MsgSelectMeshesForExport() As String
            Get
                Return ResourceManager.GetString("MsgSelectMeshesForExport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberFormatString_AutoAccuracy2() As String
            Get
                Return ResourceManager.GetString("NumberFormatString_AutoAccuracy2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberFormatString_F() As String
            Get
                Return ResourceManager.GetString("NumberFormatString_F", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumericEnergyConsumptionFormatter() As String
            Get
                Return ResourceManager.GetString("NumericEnergyConsumptionFormatter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Numeric_Format() As String
            Get
                Return ResourceManager.GetString("Numeric_Format", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProjectName_Format() As String
            Get
                Return ResourceManager.GetString("ProjectName_Format", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringDetailCsv() As String
            Get
                Return ResourceManager.GetString("StringDetailCsv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringFileExtensionCsv() As String
            Get
                Return ResourceManager.GetString("StringFileExtensionCsv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringFileXmlEncodingUtF8() As String
            Get
                Return ResourceManager.GetString("StringFileXmlEncodingUtF8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringFreeform() As String
            Get
                Return ResourceManager.GetString("StringFreeform", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringHeadersCsv() As String
            Get
                Return ResourceManager.GetString("StringHeadersCsv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringProjectType() As String
            Get
                Return ResourceManager.GetString("StringProjectType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlAttributeSurveyProject() As String
            Get
                Return ResourceManager.GetString("StringXmlAttributeSurveyProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlNodeSurveyHeader() As String
            Get
                Return ResourceManager.GetString("StringXmlNodeSurveyHeader", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlNodeSurveyName() As String
            Get
                Return ResourceManager.GetString("StringXmlNodeSurveyName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlNodeSurveyProject() As String
            Get
                Return ResourceManager.GetString("StringXmlNodeSurveyProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlNodeSurveyRingSet() As String
            Get
                Return ResourceManager.GetString("StringXmlNodeSurveyRingSet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlNodeSurveyTime() As String
            Get
                Return ResourceManager.GetString("StringXmlNodeSurveyTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringXmlScenarioNameElementSurvey() As String
            Get
                Return ResourceManager.GetString("StringXmlScenarioNameElementSurvey", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataRingEntityPoints() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataRingEntityPoints", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataDetailRingEntity() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataDetailRingEntity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataDetailRingEntityRing() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataDetailRingEntityRing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataDetailPointX() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataDetailPointX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataDetailPointY() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataDetailPointY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XMLTagSurveyDataDetailPointZ() As String
            Get
                Return ResourceManager.GetString("XMLTagSurveyDataDetailPointZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TextTurnOffLolliPops() As String
            Get
                Return ResourceManager.GetString("TextTurnOffLolliPops", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TextTurnOnLolliPops() As String
            Get
                Return ResourceManager.GetString("TextTurnOnLolliPops", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TitleName() As String
            Get
                Return ResourceManager.GetString("TitleName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolTipFormatLine() As String
            Get
                Return ResourceManager.GetString("ToolTipFormatLine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnitString() As String
            Get
                Return ResourceManager.GetString("UnitString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnitValueWithUnit() As String
            Get
                Return ResourceManager.GetString("UnitValueWithUnit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XAxisLabel() As String
            Get
                Return ResourceManager.GetString("XAxisLabel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XY_Axis_Name() As String
            Get
                Return ResourceManager.GetString("XY_Axis_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property YAxisName() As String
            Get
                Return ResourceManager.GetString("YAxisName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sXAxis_Name() As String
            Get
                Return ResourceManager.GetString("sXAxis_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sXAxis_Title() As String
            Get
                Return ResourceManager.GetString("sXAxis_Title", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sYAxis_Name() As String
            Get
                Return ResourceManager.GetString("sYAxis_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sDisplayBaseUnits() As String
            Get
                Return ResourceManager.GetString("sDisplayBaseUnits", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sGraphingControl_Name() As String
            Get
                Return ResourceManager.GetString("sGraphingControl_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHideTooltipTitle() As String
            Get
                Return ResourceManager.GetString("sHideTooltipTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sHorizontalLine_Name() As String
            Get
                Return ResourceManager.GetString("sHorizontalLine_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sLockTooltipToData() As String
            Get
                Return ResourceManager.GetString("sLockTooltipToData", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPointLine_Name() As String
            Get
                Return ResourceManager.GetString("sPointLine_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sPointSeries_Name() As String
            Get
                Return ResourceManager.GetString("sPointSeries_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sRapidGraph_Name() As String
            Get
                Return ResourceManager.GetString("sRapidGraph_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sShowTooltip() As String
            Get
                Return ResourceManager.GetString("sShowTooltip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sVerticalLine_Name() As String
            Get
                Return ResourceManager.GetString("sVerticalLine_Name", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_BracketClose() As String
            Get
                Return ResourceManager.GetString("str_BracketClose", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ByLayer() As String
            Get
                Return ResourceManager.GetString("str_ByLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ChooseADxfFile() As String
            Get
                Return ResourceManager.GetString("str_ChooseADxfFile", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ChooseMultipleMeshes() As String
            Get
                Return ResourceManager.GetString("str_ChooseMultipleMeshes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ChooseTheRing() As String
            Get
                Return ResourceManager.GetString("str_ChooseTheRing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ChooseTwoMeshes() As String
            Get
                Return ResourceManager.GetString("str_ChooseTwoMeshes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ChooseTwoMeshesForComplex() As String
            Get
                Return ResourceManager.GetString("str_ChooseTwoMeshesForComplex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ColourParseError() As String
            Get
                Return ResourceManager.GetString("str_ColourParseError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_DataminePathsFileName() As String
            Get
                Return ResourceManager.GetString("str_DataminePathsFileName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_DataminePathsFilter() As String
            Get
                Return ResourceManager.GetString("str_DataminePathsFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_DebugDxfDoMergeQuery() As String
            Get
                Return ResourceManager.GetString("str_DebugDxfDoMergeQuery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_EntNumbered() As String
            Get
                Return ResourceManager.GetString("str_EntNumbered", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Erroneous() As String
            Get
                Return ResourceManager.GetString("str_Erroneous", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ForegroundColour() As String
            Get
                Return ResourceManager.GetString("str_ForegroundColour", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_HoleDiameter() As String
            Get
                Return ResourceManager.GetString("str_HoleDiameter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_MeshProperty_CadMeshDouble() As String
            Get
                Return ResourceManager.GetString("str_MeshProperty_CadMeshDouble", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_MeshToStlFinished() As String
            Get
                Return ResourceManager.GetString("str_MeshToStlFinished", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_NoMeshSelected() As String
            Get
                Return ResourceManager.GetString("str_NoMeshSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_NotEnoughMeshesSelected() As String
            Get
                Return ResourceManager.GetString("str_NotEnoughMeshesSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ProcessMeshFail() As String
            Get
                Return ResourceManager.GetString("str_ProcessMeshFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ReadyForInstructions() As String
            Get
                Return ResourceManager.GetString("str_ReadyForInstructions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RgbStr() As String
            Get
                Return ResourceManager.GetString("str_RgbStr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Row() As String
            Get
                Return ResourceManager.GetString("str_Row", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RingSetLayer() As String
            Get
                Return ResourceManager.GetString("str_RingSetLayer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RingSetSuffix() As String
            Get
                Return ResourceManager.GetString("str_RingSetSuffix", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RunningMesh() As String
            Get
                Return ResourceManager.GetString("str_RunningMesh", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RunningMeshFail() As String
            Get
                Return ResourceManager.GetString("str_RunningMeshFail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_RunningMeshSuccess() As String
            Get
                Return ResourceManager.GetString("str_RunningMeshSuccess", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_Segment() As String
            Get
                Return ResourceManager.GetString("str_Segment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_SelectTcTypeFirst() As String
            Get
                Return ResourceManager.GetString("str_SelectTcTypeFirst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_VectorDrawFileFilter() As String
            Get
                Return ResourceManager.GetString("str_VectorDrawFileFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DOUBLE_FORMAT_CURRENCY() As String
            Get
                Return ResourceManager.GetString("DOUBLE_FORMAT_CURRENCY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GENERIC_PROPERTY_VALUE_WITH_UNITS() As String
            Get
                Return ResourceManager.GetString("GENERIC_PROPERTY_VALUE_WITH_UNITS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ROUNDED_QUANTITY() As String
            Get
                Return ResourceManager.GetString("ROUNDED_QUANTITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CostRule_Description_Separate_NameAndDescriptions() As String
            Get
                Return ResourceManager.GetString("CostRule_Description_Separate_NameAndDescriptions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strFormatNoDecimal() As String
            Get
                Return ResourceManager.GetString("strFormatNoDecimal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ASCII_FORMAT_NUMBER() As String
            Get
                Return ResourceManager.GetString("ASCII_FORMAT_NUMBER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ASCII_FORMAT_DECIMAL() As String
            Get
                Return ResourceManager.GetString("ASCII_FORMAT_DECIMAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SELECT_MESH() As String
            Get
                Return ResourceManager.GetString("SELECT_MESH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DIALOG_SAVE_FILE_AS_TEXT() As String
            Get
                Return ResourceManager.GetString("DIALOG_SAVE_FILE_AS_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DIALOG_SAVE_FILE_AS_FILTER() As String
            Get
                Return ResourceManager.GetString("DIALOG_SAVE_FILE_AS_FILTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Aegis_ComboboxAction_PreviewModel() As String
            Get
                Return ResourceManager.GetString("Aegis_ComboboxAction_PreviewModel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Aegis_ComboboxAction_VoxelizeModel() As String
            Get
                Return ResourceManager.GetString("Aegis_ComboboxAction_VoxelizeModel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ParameterizedString_2() As String
            Get
                Return ResourceManager.GetString("ParameterizedString_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_No_Paths() As String
            Get
                Return ResourceManager.GetString("Error_No_Paths", resourceCulture)
            End Get
        End Property

        ' A number format read under a hidden name: nothing hidden is given back.

        Friend ReadOnly Property uu_47() As String
            Get
                Return ResourceManager.GetString("uu_47", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property textfield_rename_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("textfield_rename_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module

    ''' <summary>Captions of the cost tables' fields (keys CsvTableList_*).</summary>
    Friend NotInheritable Class CsvTableList

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property Blast() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Blast", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Charge() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Charge", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property TheHole() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_TheHole", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Point() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Point", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ring() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Ring", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Slot() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Slot", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Group1() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Group1", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Name1() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Name1", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Qty() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Qty", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cost1() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Cost1", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unit() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Unit", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Total1() As String
            Get
                Return Resources.ResourceManager.GetString("CsvTableList_Total1", Resources.Culture)
            End Get
        End Property

    End Class

    ''' <summary>Number format of costs (key MainApp_*).</summary>
    Friend NotInheritable Class MainApp

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property Format_Currency() As String
            Get
                Return Resources.ResourceManager.GetString("MainApp_Format_Currency", Resources.Culture)
            End Get
        End Property

    End Class

    ''' <summary>Unit captions (keys UnitsOfMeasure_*).</summary>
    Friend NotInheritable Class UnitsOfMeasure

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property str_inches_in() As String
            Get
                Return Resources.ResourceManager.GetString("UnitsOfMeasure_str_inches_in", Resources.Culture)
            End Get
        End Property

    End Class

    ''' <summary>Texts of the debug tools and the deprecated report items (keys Strings_*).</summary>
    Friend NotInheritable Class Strings

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property Debug_CaptionDataminePath() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_Debug_CaptionDataminePath", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Debug_FilterDatamine() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_Debug_FilterDatamine", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Format_NumberOfCadPaths() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_Format_NumberOfCadPaths", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Format_CadPathData() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_Format_CadPathData", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property Label_NoCadPaths() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_Label_NoCadPaths", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property str_current_version() As String
            Get
                Return Resources.ResourceManager.GetString("Strings_str_current_version", Resources.Culture)
            End Get
        End Property

    End Class

    ''' <summary>Messages the main window logs while it shows and while it switches to read-only mode (keys MainForm_*).</summary>
    Friend NotInheritable Class MainForm

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property MainShowEventCalledMainFormAlreadyLoadedAndLicenseChecked() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_MainShowEventCalledMainFormAlreadyLoadedAndLicenseChecked", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainShowEventWebServerStatus() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_MainShowEventWebServerStatus", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainShowEventRegistrationStatus() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_MainShowEventRegistrationStatus", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeRequested() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeRequested", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeChecksFirstIsAutomaticProjectSaveIsOn() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeChecksFirstIsAutomaticProjectSaveIsOn", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeCheckIfUserWantsToSaveFirst() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeCheckIfUserWantsToSaveFirst", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeSaveAtUserRequest() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeSaveAtUserRequest", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeUserCancelled() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeUserCancelled", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeUserDeclinedToSave() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeUserDeclinedToSave", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeCheckIfNeedsToClose() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeCheckIfNeedsToClose", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeAboutToClose() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeAboutToClose", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeProceedsWithCheckIn() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeProceedsWithCheckIn", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReadOnlyModeExitOK() As String
            Get
                Return Resources.ResourceManager.GetString("MainForm_ReadOnlyModeExitOK", Resources.Culture)
            End Get
        End Property

    End Class

    ''' <summary>Keys the split-charge dialog stores its values under: their names are hidden, and nothing hidden is given back.</summary>
    Friend NotInheritable Class Keys

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property 衒番轹蒹麳麰() As String
            Get
                Return Resources.ResourceManager.GetString("衒番轹蒹麳麰", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property 衒番轹娺场ぴで() As String
            Get
                Return Resources.ResourceManager.GetString("衒番轹娺场ぴで", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property 衒番轹容谯洶() As String
            Get
                Return Resources.ResourceManager.GetString("衒番轹容谯洶", Resources.Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property 一般貼ける稀少薄() As String
            Get
                Return Resources.ResourceManager.GetString("一般貼ける稀少薄", Resources.Culture)
            End Get
        End Property

    End Class

End Namespace
