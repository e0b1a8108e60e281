Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Public Class UI_Strings
        
        Public Shared ReadOnly Property str_Primer_Data() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17356), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Data_File() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17360), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Distance_From_Collar() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17364), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Distance_From_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17368), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Fractional_Distance_From() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17372), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Fractional_Distance_From_Toe() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17376), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_ID() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17380), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Required() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17384), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17388), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Select() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17392), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17396), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17400), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_primer2() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17404), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primer3() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17408), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_primer4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17412), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_primers() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17416), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Primers1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17420), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17424), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Parameters() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17428), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Point_Count() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17432), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Point_Count1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17436), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Point4() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17440), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_priming_points() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17444), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Points_in_Charge() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17448), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Points_in_Hole() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17452), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Points_in_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17456), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Priming_Points1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17460), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Print() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17464), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Print_Active_Screen() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17468), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Print_screen_capture_of_the_form_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17472), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Print_the_active_screen_to_printer_or() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17476), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Printer_Issue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17480), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Prior_Blast_Equality() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17484), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Prior_Blast_Voids_Identical() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17488), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Problem_loading_the_report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17492), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_problem_occurred_while_trying_to() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17496), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_ProblemGeneratingWireframes() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17500), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Proceed() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17504), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17508), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Cost() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17512), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Costs_Ring() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17516), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Costs_Ringset() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17520), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Costs_Scenario() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17524), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Costs_Slot() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17528), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Quantities_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17532), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Table_Blast() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17536), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Product_Type() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17540), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Products() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17544), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17548), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Author() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17552), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Description() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17556), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Details() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17560), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_host_rock_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17564), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Keywords() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17568), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Name() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17572), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_ore_not_set() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17576), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Product_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17580), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17584), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17588), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Ringset_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17592), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Scenario_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17596), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17600), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Project_Wireframes_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17604), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_projected() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17608), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Projects() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17612), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Properties() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17616), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Properties_are_calculated_using() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17620), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Property() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17624), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Property_Pages() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17628), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_proportional() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17632), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Provisional() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17636), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Pyrotechnic_Delays() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17640), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Quantities_and_Costs() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17644), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Quantity() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17648), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17652), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break_distance() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17656), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break_Energy_Factor() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17660), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break_Powder_Factor_Mass() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17664), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break_Powder_Factor_Volume() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17668), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radial_Break_Tonnage() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17672), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Radius() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17676), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Range() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17680), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Ratio_of_Radial_Break_to_Burden() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17684), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Raw_Format() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17688), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_Drill() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17692), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_Drill_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17696), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_Drill_Rings1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17700), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_Load_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17704), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_Prime_Rings() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17708), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Re_start_Aegis_to_Activate_the_License() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17712), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reaction_Rate_Diameter() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17716), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_ReadOnly() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17720), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_ReadOnlyModeSaveChanges() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17724), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Ready_to_Proceed_Press_OK_to_Continue() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17728), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Realistic() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17732), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Realistic_to_scale() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17736), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reapplying_slot_is_required() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17740), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Recent_Projects() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17744), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Recover_Template_from_Report() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17748), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Recovered() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17752), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Recovered_Block_Model_Evaluations() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17756), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Recovery() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17760), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Rectangle_Item() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17764), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Red() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17768), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17772), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Color() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17776), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Coordinate_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17780), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_line_could_not_be_updated() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17784), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_line_could_not_be_updated1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17788), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_ID() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17792), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Info_Table() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17796), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Info_Table1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17800), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Length_Above_Left() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17804), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Length_Below_Right() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17808), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Style() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17812), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Thickness() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17816), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_Reference_Line_Width() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17820), resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property str_reference_line1() As String
            Get
                Return ResourceManager.GetString(k.agb.awqd(17824), resourceCulture)
            End Get
        End Property
    End Class
End Namespace
