''' <summary>
''' This class contains the topic ID's used in the online help files that will be used when the user clicks on a help button
''' and the item in which the help button is associated with will drive which page is opened.
''' The prefix IDH_ MUST be used for each entry and it is important to include the comment bangs (factories) after //
''' It is very important to keep the syntax the same if changes need to be made.
''' </summary>
''' <remarks></remarks>
Public Module KBTopicIds

    ''' <summary>
    ''' Each value is a topic ID in the help files, so changing a number makes the help button open
    ''' a different page. Keep values unique: Visual Basic accepts two members with one value, and
    ''' then that value no longer names a single topic.
    ''' </summary>
    Public Enum KBHelpTopicIds
        ''' <summary>
        ''' Members are grouped by subject, not ordered by value. A new entry can go in any group if
        ''' its ID is not yet used.
        ''' </summary>
        IDH_KB_TOPIC_AEGIS_KNOWLEDGEBASE_FOR_UNDERGROUND_RING_BLASTING_OPERATIONS = 2  ' //!title=Welcome to the Aegis Knowledgebase
        IDH_KB_TOPIC_INDUSTRIAL_EXPLOSIVES_GENERAL_OBSERVATIONS_AND_TIMELINE = 55 ' //!title=Industrial Explosives, General observations and timeline
        IDH_KB_TOPIC_EMULSION_EXPLOSIVES = 81 ' //!title =Emulsion Explosives
        IDH_KB_TOPIC_ANFO_EXPLOSIVES = 84 ' //!title=ANFO Explosives
        IDH_KB_TOPIC_WATERGEL__SLURRY__EXPLOSIVES = 88 ' //!title=WATERGEL (Slurry) Explosives 
        IDH_KB_TOPIC_HEAVY_ANFO_EXPLOSIVES__HANFO_OR_EMULSION_BLENDS_ = 89 ' //!title=Heavy ANFO explosives (HANFO or emulsion blends) 
        ''' <summary>
        ''' IDs fall from 89 back to 4 here, so a member's position in the list says nothing about
        ''' its ID.
        ''' </summary>
        IDH_KB_TOPIC_DETERMINING_DYNAMIC_ROCK_PROPERTIES = 4 ' //!title=Determining Dynamic Rock Properties
        ''' <summary>
        ''' Names echo the title in capitals with punctuation turned into underscores, which is why
        ''' some run long. The readable text is the part after the title marker.
        ''' </summary>
        IDH_KB_TOPIC_SHOCK_WAVE_TRAVEL_IN_ROCK_ORE__DISPERSION_AND_IMPEDANCE_MISMATCH_CONTRIBUTE_TO_ATTENUATION_CHARACTERISTICS_IN_A_ROCK_MASS = 5 ' //!title=Shock-wave travel in rock/ore: Dispersion and impedance mismatch contribute to attenuation characteristics in a rock mass

        IDH_KB_TOPIC_SCALING_LAWS_AND_GEOMETRICAL_DISPERSION_OF_SHOCK_WAVES = 6 ' //!title=Scaling Laws and Geometrical Dispersion of Shock Waves
        IDH_KB_TOPIC_STRESS_WAVE_ATTENUATION_IN_ROCK_ORE_MEDIA = 7 ' //!title=Stress wave attenuation in rock/ore media 
        ''' <summary>
        ''' 78 sits between 7 and 8 because it belongs to the attenuation subject. Numbers such as
        ''' 1, 3 and 17 are not used in this list.
        ''' </summary>
        IDH_KB_TOPIC_NO_SITE_FACTOR_DATA__WHAT_TO_DO_ = 78 ' //!title=No Site Factor Data -- what to do?

        IDH_KB_TOPIC_STRESS_IN_A_ROCK_MASS_DUE_TO_GROUND_VIBRATIONS_AND_SEISMIC_WAVES = 8 ' //!title=Stress in a rock mass due to ground vibrations and seismic waves
        IDH_KB_TOPIC_BLAST_INDUCED_DAMAGE_TO_ROCK_MASSES = 9 ' //!title=Blast induced damage to rock masses
        IDH_KB_TOPIC_IMPEDANCE_MISMATCH_AND_ITS_INFLUENCE_ON_ROCK_BREAKAGE = 10 ' //!title=Impedance mismatch and its influence on rock breakage
        IDH_KB_TOPIC_STATIC_AND_DYNAMIC_ROCK_PROPERTIES = 11 ' //!title=Static and dynamic rock properties

        IDH_KB_TOPIC_STATIC_TEST_METHODOLOGY = 12 ' //!title=Static test methodology

        IDH_KB_TOPIC_STATIC_ANALYSIS_METHOD_USING_DRILL_CORE = 13 ' //!title=Static analysis method using drill core
        IDH_KB_TOPIC_DYNAMIC_TEST_METHODOLOGY = 14 ' //!title=Dynamic Test Methodology
        IDH_KB_TOPIC_NON_DESTRUCTIVE_SONIC_ANALYSIS_METHODS___HOPKINSON_BAR_TEST = 15 ' //!title=Non-destructive sonic analysis methods -- Hopkinson bar test
        IDH_KB_TOPIC_DYNAMIC_METHOD_USING_EXPLOSIVE_GENERATED_SHOCKS = 16 ' //!title=Dynamic method using explosive generated shocks

        IDH_KB_TOPIC_BLAST_DESIGN_CONSIDERATIONS = 18 ' //!title=Blast Design Considerations
        IDH_KB_TOPIC_BLASTING_DYNAMICS = 19 ' //!title=Blasting Dynamics
        IDH_KB_TOPIC_DYNAMIC_MEASUREMENTS_FROM_PRODUCTION_BLASTING_OPERATIONS = 20 ' //!title=Dynamic measurements from production blasting operations 
        IDH_KB_TOPIC_BLAST_MONITORING_METHODS_USING_THE_UNIT_CHARGE_MODEL = 21 ' //!title=Blast monitoring methods using the unit charge model
        IDH_KB_TOPIC_PRODUCTION_BLASTING_MEASUREMENT_METHODS = 22 ' //!title=Production blasting measurement methods
        IDH_KB_TOPIC_CREATING_A_MONITORING_PROGRAM_FOR_DETERMINING_DYNAMIC_MODULUS_AND_OTHER_ORE_PROPERTIES_FROM_BLASTING_OPERATIONS_IN_AN_UNDERGROUND_MINE = 52 ' //!title=Creating a Monitoring Program for determining Dynamic Modulus and other ore properties from blasting operations in an Underground Mine

        IDH_KB_TOPIC_PHYSICS_OF_THE_DETONATION_PROCESS_AND_EXPLOSIVE_PROPERTIES = 27 ' //!title=Physics of the detonation process and explosive properties
        IDH_KB_TOPIC_THE_DETONATION_HEAD_MODEL_AND_ANFO = 33 ' //!title=The detonation head model and ANFO

        IDH_KB_TOPIC_PHYSICS_OF_THE_DETONATION_REACTION = 59 ' //!title=Physics of the detonation reaction 
        IDH_KB_TOPIC_CONSERVATION_OF_MASS__MOMENTUM_AND_ENERGY = 60 ' //!title=Conservation of mass, momentum, and energy
        IDH_KB_TOPIC_DETONATION_SHOCK_WAVE_IMPACTING_A_BOREHOLE_WALL = 73 ' //!title=Detonation shock wave impacting a borehole wall
        IDH_KB_TOPIC_DETONATION_SHOCK_WAVE_IMPACTING_THE_FREE_FACE = 74 ' //!title=Detonation shock wave impacting the free face

        IDH_KB_TOPIC_INITIATION_OF_EXPLOSIVES = 45 ' //!title=Initiation of explosives
        IDH_KB_TOPIC_PRIMING_METHODOLOGY = 46 ' //!title=Priming Methodology

        IDH_KB_TOPIC_INFLUENCE_OF_CHARGE_DIAMETER = 35 ' //!title=Influence of Charge Diameter
        IDH_KB_TOPIC_INFLUENCE_OF_CONFINEMENT = 30 ' //!title=Influence of confinement
        IDH_KB_TOPIC_INFLUENCE_OF_EXPLOSIVE_DENSITY = 37 ' //!title=Influence of Explosive Density

        IDH_KB_TOPIC_INFLUENCE_OF_HYDROSTATIC_PRESSURE_ON_EXPLOSIVES_LOADED_INTO_LONG_DRILL_HOLES = 54 ' //!title=Influence of hydrostatic pressure on explosives loaded into long drill holes
        IDH_KB_TOPIC_INFLUENCE_OF_TEMPERATURE = 40 ' //!title=Influence of Temperature
        IDH_KB_TOPIC_INFLUENCE_OF_WATER = 41 ' //!title=Influence of water

        IDH_KB_TOPIC_INFLUENCE_OF_ENVIRONMENTAL_AND_DYNAMIC_PRESSURES = 56 ' //!title=Influence of environmental and dynamic pressures
        IDH_KB_TOPIC_QUANTIFICATION_OF_DETONATION_TEMPERATURE = 86 ' //!title=Quantification of detonation temperature
        IDH_KB_TOPIC_QUANTIFICATION_OF_DETONATION_VELOCITY = 47 ' //!title=Quantification of detonation velocity
        IDH_KB_TOPIC_QUANTIFICATION_OF_DETONATION_PRESSURE = 42 ' //!title=Quantification of detonation pressure
        IDH_KB_TOPIC_QUANTIFICATION_AND_MEASUREMENT_OF_FUMES_FROM_DETONATING_EXPLOSIVES = 61 ' //!title=Quantification and measurement of fumes from detonating explosives
        IDH_KB_TOPIC_QUANTIFICATION_OF_EXPLOSIVE_MALFUNCTION = 62 ' //!title=Quantification of explosive malfunction
        IDH_KB_TOPIC_THE_POWDER_FACTOR_DILEMMA = 49 ' //!title=The powder factor dilemma

        IDH_KB_TOPIC_MODELING_OF_DYNAMIC_BREAK_IN_UNDERGROUND_RING_BLASTING = 53 ' //!title=Modeling of dynamic break in underground ring blasting

        IDH_KB_TOPIC_SPECIALIZED_BLASTING_DESIGN_METHODS = 65 ' //!title=Specialized blasting design methods

        IDH_KB_TOPIC_BASELINE_BLASTING_OPERATIONS_AND_PROCESS_IMPROVEMENT = 67 ' //!title=Baseline blasting operations and process improvement

        IDH_KB_TOPIC_BASELINING_VERTICAL_RETREAT_MINING_AS_A_MINING_METHOD = 75 ' //!title=Baselining Vertical Retreat Mining as a mining method
        IDH_KB_TOPIC_BASELINING_DEVELOPMENT_MINING__DRIFTING_ = 76 ' //!title=Baselining development mining (drifting)

        ''' <summary>
        ''' An XML summary may sit above a member, as it does for the next one (57). The IDH_ prefix
        ''' and the title marker still stay on the member's own line.
        ''' </summary>
        IDH_KB_TOPIC_STEPS_REQUIRED_FOR_THE_DEVELOPMENT_OF_A_NEW_EXPLOSIVE_PRODUCT = 87 ' //!title=Steps required for the development of a new explosive product
        ''' <summary>
        ''' The following reference section contains many deep technical discussions and additional references various sections of the VCG application have been built from key references found in the text.
        ''' </summary>
        ''' <remarks></remarks>
        IDH_KB_TOPIC_MORE_ON_THE_CALMEZO_AEGIS_DYNAMIC_UNIT_CHARGE_MODEL_ = 57 ' //!title=More on the calmeZo Aegis Dynamic Unit Charge Model 

        IDH_KB_TOPIC_STRESS_REFLECTION_FROM_THE_FREE_FACE = 79 ' //!title=Stress Reflection from the Free Face
        IDH_KB_TOPIC_MINING_METHODS_AND_APPLICATIONS___SOME_GENERAL_NOTES = 68 ' //!title=Mining Methods and Applications -- Some General Notes
        IDH_KB_TOPIC_ROCKBURSTING_AND_DESTRESSING = 83 ' //!title=Rockbursting and Destressing
        IDH_KB_TOPIC_RAISE_DESIGN_AND_OPERATIONS_BLASTING = 69 ' //!title=Raise Design and Operations Blasting
        IDH_KB_TOPIC_VERTICAL_RETREAT_MINING__VRM__OR_VERTICAL_CRATER_RETREAT__VCR__ = 71 ' //!title=Vertical Retreat Mining (VRM) or Vertical Crater Retreat (VCR)

        IDH_KB_TOPIC_SUBLEVEL_CAVE = 82 ' //!title=Sublevel Cave
        ''' <summary>
        ''' The highest ID in use is 89 and no ID repeats, so a new topic needs a number not already
        ''' listed.
        ''' </summary>
        IDH_KB_TOPIC_MINING_TERMS_AND_DEFINITIONS = 39 ' //!title=Mining Terms and Definitions
    End Enum

End Module
