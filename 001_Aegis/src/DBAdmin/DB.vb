Namespace DBAdmin
    ''' <summary>
    ''' The names of the properties that the database window's forms bind: the entities' fields and
    ''' the controllers' values on one side, the controls' values on the other.
    ''' </summary>
    Public Module DB

        ' The explosive's fields.
        Public Const FieldName As String = "Name"
        ''' <summary>
        ''' Data binding looks these names up at run time, so a value that no longer matches a
        ''' property fails only when the form binds, not at compile time. Several values differ from
        ''' their constant names, for example FieldIsBulk holds IsBulkProduct, and only the value
        ''' has to match.
        ''' </summary>
        Public Const FieldManufacturer As String = "ManufacturerName"
        Public Const FieldMiningMethod As String = "MiningMethod"
        Public Const FieldDataSource As String = "DataSource"
        Public Const FieldWaterResistant As String = "IsWaterResistant"
        Public Const FieldIsBulk As String = "IsBulkProduct"
        Public Const FieldFumeClass As String = "FumeClass"
        Public Const FieldIsPrimerRequired As String = "IsPrimerRequired"
        Public Const FieldPrimerNotes As String = "PrimerNotes"
        ''' <summary>
        ''' FieldComments and P_DocumentedObject_Comments share the value Comments, just as
        ''' FieldDataSource and P_DocumentedObject_DataSource share DataSource.
        ''' </summary>
        Public Const FieldComments As String = "Comments"

        ' The explosive's values as its controller holds them.
        Public Const DataSourceDensity As String = ExplosiveDatabaseController.PI_LOADED_DENSITY
        ''' <summary>
        ''' Each of these is defined from the controller's own constant, so a change there carries
        ''' over here at compile time. The names still differ: DataSourceDensity takes the loaded
        ''' density constant, and the Useable entries take the USABLE ones.
        ''' </summary>
        Public Const DataSourceSpecificDensity As String = ExplosiveDatabaseController.PI_SPECIFIC_DENSITY
        Public Const DataSourceWeightStrength As String = ExplosiveDatabaseController.PI_WEIGHT_STRENGTH
        Public Const DataSourceBulkStrength As String = ExplosiveDatabaseController.PI_BULK_STRENGTH
        Public Const DataSourceThermochemicalEnergy As String = ExplosiveDatabaseController.PI_THERMOCHEMICAL_ENERGY
        Public Const DataSourceUseableLowTemperature As String = ExplosiveDatabaseController.PI_USABLE_LOW_TEMPERATURE
        Public Const DataSourceUseableHighTemperature As String = ExplosiveDatabaseController.PI_USABLE_HIGH_TEMPERATURE
        Public Const DataSourceRequiredPrimerWeight As String = ExplosiveDatabaseController.PI_PRIMER_WEIGHT
        Public Const DataSourceDetonatorSensitivity As String = ExplosiveDatabaseController.PI_DETONATOR_SENSITIVITY
        Public Const DataSourceCordSensitivity As String = ExplosiveDatabaseController.PI_CORD_SENSITIVITY

        ' The controls' values: a text box's text, a unit input's value, a switch's state, a rich
        ' text box's text with and without its formatting.
        Public Const PropertyNameValue As String = "Text"
        ''' <summary>
        ''' DataSourceValue binds the unit input's base value, whereas P_DoubleUnitInput_Value below
        ''' binds its display value; PropertyNameValue and DataSourcePlainText are both Text.
        ''' </summary>
        Public Const DataSourceValue As String = CalteNor.DoubleUnitInput3.PI_BASE_VALUE
        Public Const DataSourceValueString As String = "Value"
        Public Const DataSourcePlainText As String = "Text"
        Public Const DataSourceRtfText As String = CalteNor.EnhancedRichTextbox.PI_RICH_TEXT

        ' The rock form: its own properties, the project's unit system, the rock's fields.
        Public Const P_Rock_NAME As String = "DocumentTabName"
        ''' <summary>
        ''' These two names do not match their values, DisplayBaseUnits and Metric; bindings use the
        ''' value, so search by the value when tracing them.
        ''' </summary>
        Public Const P_UUBase_Project_Active_Project_Name As String = "DisplayBaseUnits"
        Public Const P_PROJECT_NAME As String = "Metric"
        Public Const P_UUBASE_BASEOBJECT_NAME As String = "Text"
        Public Const P_UUBASE_BASEOBJECT_VALUE As String = CalteNor.DoubleUnitInput3.PI_BASE_VALUE
        Public Const P_DoubleUnitInput_Value As String = CalteNor.DoubleUnitInput3.PI_DISPLAY_VALUE
        ''' <summary>
        ''' This is the third constant equal to PI_BASE_VALUE, with DataSourceValue and
        ''' P_UUBASE_BASEOBJECT_VALUE; changing one does not change the others.
        ''' </summary>
        Public Const P_DoubleUnitDataSet_SelectedValue As String = CalteNor.DoubleUnitInput3.PI_BASE_VALUE
        Public Const P_DoubleUnitInputDataSet_DoubleUnitDataSet As String = CalteNor.DoubleUnitInputDataSet.PI_DATASET
        Public Const P_Rock_Rock_Type As String = "RockType"
        Public Const P_DocumentedObject_Comments As String = "Comments"
        Public Const P_DocumentedObject_DataSource As String = "DataSource"
        ''' <summary>
        ''' The annotation binds to RockAlias rather than to a property named Annotation.
        ''' </summary>
        Public Const P_AnnotatedObject_Annotation As String = "RockAlias"
        Public Const P_Rock_DensityDataSet As String = "DensityDataSet"
        Public Const P_Rock_PWaveVelocityDataSet As String = "PWaveVelocityDataSet"
        Public Const P_Rock_SWaveVelocityDataSet As String = "SWaveVelocityDataSet"
        ''' <summary>
        ''' From here several rock names differ from their values: SpecificVolume binds
        ''' SpecificDensity, the Sample strengths bind the Static ones, Direct and Indirect bind
        ''' Dynamic and Insitu, and RockMassRating binds RMR.
        ''' </summary>
        Public Const P_Rock_SpecificVolume As String = "SpecificDensity"
        Public Const P_Rock_InSituBlockSize As String = "InSituBlockSize"
        Public Const P_Rock_BlockSizeVariance As String = "BlockSizeVariance"
        Public Const P_Rock_SampleCompressionStrength As String = "StaticCompressiveStrength"
        Public Const P_Rock_SampleTensileStrength As String = "StaticTensileStrength"
        Public Const P_Rock_RockMassRating As String = "RMR"
        Public Const P_Rock_RQD As String = "RQD"
        Public Const P_Rock_JRC As String = "JRC"
        Public Const P_Rock_YoungsModulus As String = "YoungsModulus"
        Public Const P_Rock_BulkModulus As String = "BulkModulus"
        Public Const P_Rock_ShearModulus As String = "ShearModulus"
        Public Const P_Rock_DirectCompressiveStrength As String = "DynamicCompressiveStrength"
        Public Const P_Rock_DirectTensileStrength As String = "DynamicTensileStrength"
        Public Const P_Rock_IndirectCompressiveStrength As String = "InsituCompressiveStrength"
        Public Const P_Rock_IndirectTensileStrength As String = "InsituTensileStrength"
        Public Const P_Rock_FractureIndex As String = "FractureIndex"
        Public Const P_Rock_PoissonRatio As String = "PoissonsRatio"
        ''' <summary>
        ''' Unlike the rest of this group, this constant keeps the UUBase prefix, yet it binds a
        ''' rock field, CrackVelocity.
        ''' </summary>
        Public Const P_UUBase_Rock_Crack_Velocity As String = "CrackVelocity"

    End Module
End Namespace
