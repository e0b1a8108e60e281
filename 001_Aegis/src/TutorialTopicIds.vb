''' <summary>
''' Public Module, so the nested enum can be used without qualifying it by the module name.
''' </summary>
Public Module TutorialTopicIds

    ''' <summary>
    ''' Every value is set explicitly, so member order follows the contents headings in the
    ''' comments, not numeric order, and moving a member never changes its id.
    ''' </summary>
    Public Enum BreakTutorialTopic
        '//<af> Include into Help only any User Guide or any Lansaren/Decoupling Calculator which does not have any external dependency.
        '//<bt>Table of Contents</bt>
        '//<bt>Break Analysis</bt>
        '//<bt>Blasting Fundamentals</bt>

        IDH_T_TOPIC_AEGIS_BREAK_ANALYZER___WHAT_IT_IS_AND_WHAT_IT_DOES = 2 '"IDH Topic: 0x02"
        ''' <summary>
        ''' Ids are not contiguous: 2, 3, 8 and 10 open the list and many numbers are unused.
        ''' </summary>
        IDH_T_TOPIC_TABLE_OF_CONTENTS = 3 '"IDH Topic: 0x03"
        IDH_T_TOPIC_BEFORE_YOU_PROCEED___PLEASE_READ_THIS_SECTION = 8 '"IDH Topic: 0x08"
        IDH_T_TOPIC_HOW_UNITS_ARE_HANDLED_IN_AEGIS = 10 '"IDH Topic: 0x0A"
        ''' <summary>
        ''' Database (56) is listed before workbook (54); only the explicit value matters, not
        ''' position.
        ''' </summary>
        IDH_T_TOPIC_HOW_TO_CREATE__OPEN_AND_SAVE_DATABASE_DATA = 56 '"IDH Topic: 0x38"
        IDH_T_TOPIC_HOW_TO_CREATE__OPEN_AND_SAVE_WORKBOOK_DATA = 54 '"IDH Topic: 0x36"
        ''' <summary>
        ''' 175 is the highest id in the enum.
        ''' </summary>
        IDH_T_TOPIC_PROCEDURES_FOR_DETERMINING_A_WORKABLE_PATTERN_DESIGN_USING_AEGIS_BREAK_ANALYZER = 175 '"IDH Topic: 0xAF"

        '//<bt>Rock Ore Solutions (name of Calculator at present)</bt>
        '//<bt>Shock Attenuation Characteristics</bt>
        IDH_T_TOPIC_HOW_TO_DEAL_WITH_THE_LACK_OF_SHOCK_ATTENUATION_INFORMATION_FOR_A_ROCK_ORE_TYPE = 131 '"IDH Topic: 0x83"
        '//<bt>Try this quick exercise - it's fun</bt>
        '//<bt>Case 1 - Replacing ANFO with a bulk emulsion - RU Emulsion</bt>
        '//<bt>Case 2 - Starting from scratch using a bulk emulsion - Subtek Intense</bt>
        '//<bt>Overblasting - What does it look like?</bt>
        IDH_T_TOPIC_TRY_THIS_QUICK_EXERCISE___ITS_FUN = 60 '"IDH Topic: 0x3C"
        ''' <summary>
        ''' Other members also start with IDH_T_TOPIC_CASE_1___ (121, 141) or IDH_T_TOPIC_CASE_2___
        ''' (122, 142), so only the full name picks the right topic.
        ''' </summary>
        IDH_T_TOPIC_CASE_1___REPLACING_ANFO_WITH_A_BULK_EMULSION___RU_EMULSION = 161 '"IDH Topic: 0xA1"
        IDH_T_TOPIC_CASE_2___STARTING_FROM_SCRATCH_USING_A_BULK_EMULSION___SUBTEK_INTENSE = 174 '"IDH Topic: 0xAE"
        IDH_T_TOPIC_OVERBLASTING___WHAT_DOES_IT_LOOK_LIKE_ = 171 '"IDH Topic: 0xAB"
        '//<bt>Explosives Database</bt>
        IDH_T_TOPIC_EXPLOSIVE_PRODUCT_DATABASE = 73 '"IDH Topic: 0x49"
        IDH_T_TOPIC_NAVIGATING_TO_THE_EXPLOSIVE_DATABASE = 87 '"IDH Topic: 0x57"
        ''' <summary>
        ''' Method members in this group use 162 and 163, between ids used by the Case members
        ''' above.
        ''' </summary>
        IDH_T_TOPIC_METHOD_1___DETONATION_VELOCITY_CHARGE_DIAMETER_CURVE_CONSTRUCTED_USING_DEFAULT_CURVES = 162 '"IDH Topic: 0xA2"
        IDH_T_TOPIC_METHOD_2___CONSTRUCT_A_VOD_CURVE_USING_THREE_DATA_POINTS = 163 '"IDH Topic: 0xA3"
        IDH_T_TOPIC_USING_TECHNICAL_DATA_SHEETS = 74 '"IDH Topic: 0x4A"
        IDH_T_TOPIC_USING_THE_INTERFACE_FOR_AN_EXPLOSIVE_PRODUCT = 88 '"IDH Topic: 0x58"
        IDH_T_TOPIC_TUTORIALS_EXAMPLE_FOR_THE_EXPLOSIVES_DATABASE = 75 '"IDH Topic: 0x4B"
        ''' <summary>
        ''' Step members below repeat across groups with only the title text differing, e.g. STEP_1
        ''' appears here as 133 and later as 105, 152, 158 and 143.
        ''' </summary>
        IDH_T_TOPIC_FOR_METHOD_1___SIMPLE_AEGIS_CURVEFIT___BY_EXPLOSIVE_TYPE = 52 '"IDH Topic: 0x34"
        IDH_T_TOPIC_STEP_1___OPENING_THE_EXPLOSIVE_DATABASE = 133 '"IDH Topic: 0x85"
        IDH_T_TOPIC_STEP_2___ENTERING_PROPERTIES_AND_CHARACTERISTICS_DATA = 135 '"IDH Topic: 0x87"
        IDH_T_TOPIC_STEP_3___GETTING_THE_CURVE_FIT_USING_AEGIS_FAMILY_CURVES = 136 '"IDH Topic: 0x88"
        IDH_T_TOPIC_STEP_4___SAVING_DATA_TO_THE_EXPLOSIVE_DATABASE = 137 '"IDH Topic: 0x89"
        ''' <summary>
        ''' The second method's steps run 105 to 109 in sequence, unlike the first method's 133,
        ''' 135, 136, 137.
        ''' </summary>
        IDH_T_TOPIC_FOR_METHOD_2___THREE_POINT_AEGIS_CURVEFIT___USING_AN_EXPERIMENTAL_MICROPARTICLE_ANFO_EXPLOSIVE = 90 '"IDH Topic: 0x5A"
        IDH_T_TOPIC_STEP_1___ADDING_EXPLOSIVE_PRODUCT_DATA_TO_EXPLOSIVES_DATABASE_ = 105 '"IDH Topic: 0x69"
        IDH_T_TOPIC_STEP_2___USING_THE_EXPLOSIVES_DATABASE_UI = 106 '"IDH Topic: 0x6A"
        IDH_T_TOPIC_STEP_3___FITTING_A_CURVE_TO_DETONATION_VELOCITY_CHARGE_DIAMETER_DATA = 107 '"IDH Topic: 0x6B"
        IDH_T_TOPIC_STEP_4___APPLYING_BEST_FIT_USING_THE_AEGIS_CURVEFIT___FUNCTION = 108 '"IDH Topic: 0x6C"
        IDH_T_TOPIC_STEP_5___SAVING_TO_A_DATABASE_FILE = 109 '"IDH Topic: 0x6D"
        '//<bt>Rock Ore Properties Database</bt>
        '//<bt>Tutorials Example</bt>
        IDH_T_TOPIC_ROCK_ORE_PROPERTIES_DATABASE_ = 14 '"IDH Topic: 0x0E"
        IDH_T_TOPIC_NAVIGATING_TO_THE_ROCK_ORE_DATABASE = 93 '"IDH Topic: 0x5D"
        IDH_T_TOPIC_ROCK_ORE_PROPERTIES_INTERFACE = 100 '"IDH Topic: 0x64"
        IDH_T_TOPIC_STATISTICAL_ANALYSIS_OF_INPUT = 91 '"IDH Topic: 0x5B"
        IDH_T_TOPIC_ROCK_ORE_PROPERTIES_DATA = 32 '"IDH Topic: 0x20"
        IDH_T_TOPIC_ROCK_QUALITY_INDEXES = 34 '"IDH Topic: 0x22"
        IDH_T_TOPIC_TUTORIALS_EXAMPLE_FOR_ROCK_ORE_DATABASE = 15 '"IDH Topic: 0x0F"
        IDH_T_TOPIC_ENTERING_ROCK_ORE_PROPERTY_DATA_INTO_ROCK_ORE_DATABASE = 129 '"IDH Topic: 0x81"
        ''' <summary>
        ''' Not the same topic as STEP_5___SAVING_TO_A_DATABASE_FILE (109); the two ids must not be
        ''' swapped.
        ''' </summary>
        IDH_T_TOPIC_SAVING_TO_A_DATABASE_FILE = 134 '"IDH Topic: 0x86"
        '//<bt>Blasting Fundamentals</bt>
        '//<bt>Workflow and Calculators</bt>
        '//<al>Blast Design Workflow</al>
        IDH_T_TOPIC_WORKFLOW_AND_CALCULATORS = 43 '"IDH Topic: 0x2B"
        ''' <summary>
        ''' Case 1 and Case 2 of the workflow are 121 and 122.
        ''' </summary>
        IDH_T_TOPIC_BLAST_DESIGN_WORKFLOW = 59 '"IDH Topic: 0x3B"
        IDH_T_TOPIC_CASE_1___DIAGNOSING_AND_IMPROVING_AN_EXISTING_BLASTING_PATTERN = 121 '"IDH Topic: 0x79"
        IDH_T_TOPIC_CASE_2___DESIGNING_A_NEW_BLASTING_PATTERN_FROM_SCRATCH = 122 '"IDH Topic: 0x7A"
        '//<al>Sample Blast Design Problem Using the Stress Distribution Calculator</al>
        '//<bt>Getting Rock Ore Properties and Explosive Properties</bt>
        '//<bt>Attenuation Characteristics For a Rock Ore Type - Site Factors</bt>
        '//<bt>USe of the Stress Distribution Calculator with New Spacing and Burden Dimensions</bt>
        '//<bt>First Run using a New Pattern Spacing and Burden - 2.3 m x 2.0 m</bt>
        '//<bt>Recommendations from First Run</bt>
        '//<bt>Reflection Point Situated Out of Reflection Region (Sweet Spot)<bt/>
        '//<bt>Using the Stress Distribution Calculator to Expand the First Run Pattern - 2.5 m x 2.3 m</bt>
        '//<bt>Using the Stress Distribution Calculator to Increase the Previous Pattern Further - to 2.8 m x 2.35m</bt>
        '//<bt>Practice Session - What Happens When You Expand Pattern to 3.0m x 2.7 m</bt>
        IDH_T_TOPIC_SAMPLE_BLAST_DESIGN_PROBLEM_USING_THE_STRESS_DISTRIBUTION_CALCULATOR = 55 '"IDH Topic: 0x37"
        IDH_T_TOPIC_GETTING_ROCK_ORE_PROPERTIES_AND_EXPLOSIVE_PROPERTIES = 85 '"IDH Topic: 0x55"
        IDH_T_TOPIC_ATTENUATION_CHARACTERISTICS_FOR_A_ROCK_ORE_TYPE___SITE_FACTORS = 86 '"IDH Topic: 0x56"
        IDH_T_TOPIC_USE_OF_THE_STRESS_DISTRIBUTION_CALCULATOR_WITH_NEW_SPACING_AND_BURDEN_DIMENSIONS = 94 '"IDH Topic: 0x5E"
        IDH_T_TOPIC_FIRST_RUN_USING_A_NEW_PATTERN_SPACING_AND_BURDEN___2_3_M_X_2_0_M = 96 '"IDH Topic: 0x60"
        IDH_T_TOPIC_RECOMMENDATIONS_FROM_FIRST_RUN = 97 '"IDH Topic: 0x61"
        IDH_T_TOPIC_REFLECTION_POINT_SITUATED_OUT_OF_REFLECTION_REGION__SWEET_SPOT_ = 98 '"IDH Topic: 0x62"
        IDH_T_TOPIC_USING_THE_STRESS_DISTRIBUTION_CALCULATOR_TO_EXPAND_THE_FIRST_RUN_PATTERN___2_5_M_X_2_3_M = 99 '"IDH Topic: 0x63"
        IDH_T_TOPIC_USING_THE_STRESS_DISTRIBUTION_CALCULATOR_TO_INCREASE_THE_PREVIOUS_PATTERN_FURTHER___TO_2_8_M_X_2_35M = 101 '"IDH Topic: 0x65"
        IDH_T_TOPIC_PRACTICE_SESSION___WHAT_HAPPENS_WHEN_YOU_EXPAND_PATTERN_TO_3_0_M_X_2_7_M = 102 '"IDH Topic: 0x66"
        ''' <summary>
        ''' No heading comment names this topic; it sits after the stress distribution sample
        ''' problem group.
        ''' </summary>
        IDH_T_TOPIC_SAVING_DATA_TO_A_WORKBOOK_FILE = 103 '"IDH Topic: 0x67"
        '//<bt>Tutorial Example - Case 1A - Diagnosing a Current Blasting Pattern</bt>
        '//<bt>Tables for Case 1A Tutorial</bt>
        IDH_T_TOPIC_TUTORIAL_EXAMPLE___CASE_1A___DIAGNOSING_A_CURRENT_BLASTING_PATTERN = 57 '"IDH Topic: 0x39"
        ''' <summary>
        ''' Steps are 152 to 154, while the tables topic for the same case is 62.
        ''' </summary>
        IDH_T_TOPIC_STEP_1___SETTING_INITIAL_INPUTS = 152 '"IDH Topic: 0x98"
        IDH_T_TOPIC_STEP_2___DEFINING_THE_RADIAL_BREAK = 153 '"IDH Topic: 0x99"
        IDH_T_TOPIC_STEP_3___DETERMINING_THE_STRESS_DISTRIBUTION = 154 '"IDH Topic: 0x9A"
        IDH_T_TOPIC_TABLES_FOR_CASE_1A_TUTORIAL = 62 '"IDH Topic: 0x3E"
        '//<bt>Tutorial Example - Case 1B - Increasing the Pattern Dimensions to Reduce Overbreak</bt>
        '//<bt>Tables for Case 1B Tutorial</bt>
        IDH_T_TOPIC_TUTORIAL_EXAMPLE___CASE_1B___INCREASING_THE_PATTERN_DIMENSIONS_TO_REDUCE_OVERBREAK = 127 '"IDH Topic: 0x7F"
        ''' <summary>
        ''' 156 and 157 continue after 155, which belongs to the break overlap group, so id ranges
        ''' do not line up with groups.
        ''' </summary>
        IDH_T_TOPIC_STEP_1___REPLACING_PATTERN_INPUT_OF_1_5_M__1_5_M_WITH_NEW_VALUES___2_0_M__2_0_M = 156 '"IDH Topic: 0x9C"
        IDH_T_TOPIC_STEP_2___REPEATING_PREVIOUS_STEP_1_FOR_NEW_PATTERN_VALUES = 157 '"IDH Topic: 0x9D"
        IDH_T_TOPIC_TABLES_FOR_CASE_1B_TUTORIAL = 126 '"IDH Topic: 0x7E"
        '//<bt>Tutorial Example - Case 2</bt>
        '//<al>Using the Blast Design Workflow</al>
        '//<bt>Step 3. Determine Stress Distribution with an Open Face</bt>
        '//<bt>Step 4. Expanding the Pattern Spacing and Burden from Step 3.</bt>
        IDH_T_TOPIC_TUTORIAL_EXAMPLE___CASE_2 = 61 '"IDH Topic: 0x3D"
        ''' <summary>
        ''' 161 to 163 are already used elsewhere, so step 4 jumps to 164.
        ''' </summary>
        IDH_T_TOPIC_STEP_1___USING_THE_BLAST_DESIGN_WORKFLOW = 158 '"IDH Topic: 0x9E"
        IDH_T_TOPIC_STEP_2___DETERMINING_RADIAL_BREAK = 159 '"IDH Topic: 0x9F"
        IDH_T_TOPIC_STEP_3___DETERMINE_STRESS_DISTRIBUTION_WITH_AN_OPEN_FACE = 160 '"IDH Topic: 0xA0"
        IDH_T_TOPIC_STEP_4___EXPANDING_THE_PATTERN_SPACING_AND_BURDEN_FROM_STEP_3_ = 164 '"IDH Topic: 0xA4"
        '//<bt>Peak Particle Velocity Attenuation Calculator</bt>
        '//<bt>Interpolating a Best Fit</bt>
        '//<bt>No Site Factors Data - What To Do ?</bt>
        IDH_T_TOPIC_PEAK_PARTICLE_VELOCITY_ATTENUATION_CALCULATOR = 41 '"IDH Topic: 0x29"
        ''' <summary>
        ''' 37 and 38 are lower than the group's own heading topic (41).
        ''' </summary>
        IDH_T_TOPIC_INTERPOLATING_A_BEST_FIT = 37 '"IDH Topic: 0x25"
        IDH_T_TOPIC_NO_SITE_FACTORS_DATA____WHAT_TO_DO_ = 38 '"IDH Topic: 0x26"
        ''' <summary>
        ''' No heading comment precedes this topic.
        ''' </summary>
        IDH_T_TOPIC_DECIDING_WHAT_VALUE_FOR_ATTENUATION_SHOULD_BE_USED = 33 '"IDH Topic: 0x21"
        '//<bt>Tutorial Examples</bt>
        IDH_T_TOPIC_TUTORIAL_EXAMPLES = 42 '"IDH Topic: 0x2A"
        '//<al>Method 1 - the Far Field Monitoring Method</al>
        '//<al>Method 2 - the Near Field Monitoring Method</al>
        '//<al>Method 3 - Using Default Values.</al>
        IDH_T_TOPIC_METHOD_1___THE_FAR_FIELD_MONITORING_METHOD = 138 '"IDH Topic: 0x8A"
        ''' <summary>
        ''' The three monitoring methods are consecutive: 138, 139, 140.
        ''' </summary>
        IDH_T_TOPIC_METHOD_2___THE_NEAR_FIELD_MONITORING_METHOD = 139 '"IDH Topic: 0x8B"
        IDH_T_TOPIC_METHOD_3___USING_DEFAULT_VALUES_ = 140 '"IDH Topic: 0x8C"
        '//<bt>Stress Distribution Calculator</bt>
        '//<bt>Tutorial Examples - Using Different Explosive Types</bt>
        '//<al>Sample Problem 1 - Determining the Stress Distribution for a Mine</al>
        '//<al>Sample Problem 2 - Changing to a Different Explosive Type</al>
        '//<bt>Case 1 - Choosing a High Strength Rock Ore Type Using Average , Low and High Attenuation Constants</bt>
        '//<bt>Case 2 - Differences between High Strength and Medium Strength Rock Ore Types</bt>
        IDH_T_TOPIC_STRESS_DISTRIBUTION_CALCULATOR = 44 '"IDH Topic: 0x2C"
        IDH_T_TOPIC_TUTORIAL_EXAMPLES___USING_DIFFERENT_EXPLOSIVE_TYPES = 45 '"IDH Topic: 0x2D"
        ''' <summary>
        ''' Sample problems are 150 and 151, and the cases after them are 141 and 142.
        ''' </summary>
        IDH_T_TOPIC_SAMPLE_PROBLEM_1___DETERMINING_THE_STRESS_DISTRIBUTION_FOR_A_MINE = 150 '"IDH Topic: 0x96"
        IDH_T_TOPIC_SAMPLE_PROBLEM_2___CHANGING_TO_A_DIFFERENT_EXPLOSIVE_TYPE = 151 '"IDH Topic: 0x97"
        IDH_T_TOPIC_CASE_1___CHOOSING_A_HIGH_STRENGTH_ROCK_ORE_TYPE_USING_AVERAGE__LOW_AND_HIGH_ATTENUATION_CONSTANTS = 141 '"IDH Topic: 0x8D"
        IDH_T_TOPIC_CASE_2___DIFFERENCES_BETWEEN_HIGH_STRENGTH_AND_MEDIUM_STRENGTH_ROCK_ORE_TYPES = 142 '"IDH Topic: 0x8E"
        '//<bt>Radial Break Calculator</bt>
        '//<al>Step 1. Getting Radial Break</al>
        '//<bt>Inputs for the Radial Break Calculator</bt>
        '//<al>Saving to a Workbook File</al>
        IDH_T_TOPIC_RADIAL_BREAK_CALCULATOR = 46 '"IDH Topic: 0x2E"
        ''' <summary>
        ''' Radial break steps are 143 to 145, and the break overlap steps continue at 146 to 149.
        ''' </summary>
        IDH_T_TOPIC_STEP_1___GETTING_RADIAL_BREAK = 143 '"IDH Topic: 0x8F"
        IDH_T_TOPIC_STEP_2___ENTERING_INPUT_VALUES = 144 '"IDH Topic: 0x90"
        IDH_T_TOPIC_STEP_3___SAVING_TO_A_WORKBOOK_FILE = 145 '"IDH Topic: 0x91"
        '//<bt>Break Overlap Calculator</bt>
        '//<al>Step 4. Saving Break Overlap Data to a File</al>
        '//<bt>Using the Break Overlap to Evaluate Spacing and Burden</bt>
        IDH_T_TOPIC_BREAK_OVERLAP_CALCULATOR = 50 '"IDH Topic: 0x32"
        IDH_T_TOPIC_STEP_1___USING_THE_RADIAL_BREAK_CALCULATOR_TO_SOLVE_FOR_BREAK_OVERLAP = 146 '"IDH Topic: 0x92"
        IDH_T_TOPIC_STEP_2___INPUT_VALUES_FOR_THE_RADIAL_BREAK_CALCULATOR = 147 '"IDH Topic: 0x93"
        IDH_T_TOPIC_STEP_3___USING_THE_BREAK_OVERLAP_TO_EVALUATE_SPACING_AND_BURDEN = 148 '"IDH Topic: 0x94"
        IDH_T_TOPIC_STEP_4___SAVING_BREAK_OVERLAP_DATA_TO_A_FILE = 149 '"IDH Topic: 0x95"
        '//<bt>Appendix A - The Aegis Unit Charge Model</bt>
        IDH_T_TOPIC_APPENDIX_A___THE_AEGIS_UNIT_CHARGE_MODEL_ = 58 '"IDH Topic: 0x3A"

    End Enum

End Module
