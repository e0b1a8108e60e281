Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Public Class UI_Strings
        
        '''<summary>
        '''  Looks up a localized string similar to Show the pivot offset distances on the pattern layout views and legend..
        '''</summary>
        Public Shared ReadOnly Property str_Show_the_pivot_offset_distances_on_the() As String
            Get
                Return ResourceManager.GetString("str_Show_the_pivot_offset_distances_on_the", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Toe Circles.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Toe_Circles() As String
            Get
                Return ResourceManager.GetString("str_Show_Toe_Circles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Totals.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Totals() As String
            Get
                Return ResourceManager.GetString("str_Show_Totals", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Trailing Zeros.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Trailing_Zeros() As String
            Get
                Return ResourceManager.GetString("str_Show_Trailing_Zeros", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Values.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Values() As String
            Get
                Return ResourceManager.GetString("str_Show_Values", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Wireframe Edges.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Wireframe_Edges() As String
            Get
                Return ResourceManager.GetString("str_Show_Wireframe_Edges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Wireframe Triangles.
        '''</summary>
        Public Shared ReadOnly Property str_Show_Wireframe_Triangles() As String
            Get
                Return ResourceManager.GetString("str_Show_Wireframe_Triangles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show.
        '''</summary>
        Public Shared ReadOnly Property str_Show1() As String
            Get
                Return ResourceManager.GetString("str_Show1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dimensions are shown in your layouts..
        '''</summary>
        Public Shared ReadOnly Property str_ShowDimensionSettings_Description() As String
            Get
                Return ResourceManager.GetString("str_ShowDimensionSettings_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shows the holes/subdrill distances from the pivot points..
        '''</summary>
        Public Shared ReadOnly Property str_ShowPivotPointDimensionColorSettings_Description() As String
            Get
                Return ResourceManager.GetString("str_ShowPivotPointDimensionColorSettings_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shows font, color, and format options for the the pivot point dimensions..
        '''</summary>
        Public Shared ReadOnly Property str_ShowPivotPointDimensionfontSettings_Description() As String
            Get
                Return ResourceManager.GetString("str_ShowPivotPointDimensionfontSettings_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shows the delay timing text as times/offsets..
        '''</summary>
        Public Shared ReadOnly Property str_Shows_the_delay_timing_text_as_times() As String
            Get
                Return ResourceManager.GetString("str_Shows_the_delay_timing_text_as_times", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sign In.
        '''</summary>
        Public Shared ReadOnly Property str_Sign_In() As String
            Get
                Return ResourceManager.GetString("str_Sign_In", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sign Out.
        '''</summary>
        Public Shared ReadOnly Property str_Sign_Out() As String
            Get
                Return ResourceManager.GetString("str_Sign_Out", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size.
        '''</summary>
        Public Shared ReadOnly Property str_Size() As String
            Get
                Return ResourceManager.GetString("str_Size", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size (Bytes).
        '''</summary>
        Public Shared ReadOnly Property str_Size_Bytes() As String
            Get
                Return ResourceManager.GetString("str_Size_Bytes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size of the End Cap Arrows for the connecting timing links, scaled to 1000ths of an inch (at 100%) regardless of distance, view zoom or scale..
        '''</summary>
        Public Shared ReadOnly Property str_Size_of_the_End_Cap_Arrows_for_the() As String
            Get
                Return ResourceManager.GetString("str_Size_of_the_End_Cap_Arrows_for_the", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Size of the view..
        '''</summary>
        Public Shared ReadOnly Property str_Size_of_the_view() As String
            Get
                Return ResourceManager.GetString("str_Size_of_the_view", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sizes and Values.
        '''</summary>
        Public Shared ReadOnly Property str_Sizes_And_Values() As String
            Get
                Return ResourceManager.GetString("str_Sizes_And_Values", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sizes and Values Data File.
        '''</summary>
        Public Shared ReadOnly Property str_Sizes_and_Values_Data_File() As String
            Get
                Return ResourceManager.GetString("str_Sizes_and_Values_Data_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Skewness.
        '''</summary>
        Public Shared ReadOnly Property str_Skewness() As String
            Get
                Return ResourceManager.GetString("str_Skewness", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sliced Hole Color.
        '''</summary>
        Public Shared ReadOnly Property str_Sliced_Hole_Color() As String
            Get
                Return ResourceManager.GetString("str_Sliced_Hole_Color", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slope.
        '''</summary>
        Public Shared ReadOnly Property str_Slope() As String
            Get
                Return ResourceManager.GetString("str_Slope", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slope value is invalid please enter a value between 2 and 4 (Ex: &apos;3&apos;, &apos;2.25&apos;, etc.).
        '''</summary>
        Public Shared ReadOnly Property str_Slope_value_is_invalid_please_enter() As String
            Get
                Return ResourceManager.GetString("str_Slope_value_is_invalid_please_enter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot.
        '''</summary>
        Public Shared ReadOnly Property str_Slot() As String
            Get
                Return ResourceManager.GetString("str_Slot", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot All Costs.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_All_Costs() As String
            Get
                Return ResourceManager.GetString("str_Slot_All_Costs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot boundary must not self intersect.
        '''</summary>
        Public Shared ReadOnly Property str_slot_boundary_must_not_self_intersect() As String
            Get
                Return ResourceManager.GetString("str_slot_boundary_must_not_self_intersect", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Charges.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Charges() As String
            Get
                Return ResourceManager.GetString("str_Slot_Charges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Data.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Data() As String
            Get
                Return ResourceManager.GetString("str_Slot_Data", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Editor.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Editor() As String
            Get
                Return ResourceManager.GetString("str_Slot_Editor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot hole.
        '''</summary>
        Public Shared ReadOnly Property str_slot_hole() As String
            Get
                Return ResourceManager.GetString("str_slot_hole", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Hole Diameter.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Hole_Diameter() As String
            Get
                Return ResourceManager.GetString("str_Slot_Hole_Diameter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Hole Out-of-Plane Line Style.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Hole_Out_of_Plane_Line_Style() As String
            Get
                Return ResourceManager.GetString("str_Slot_Hole_Out_of_Plane_Line_Style", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Holes.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Holes() As String
            Get
                Return ResourceManager.GetString("str_Slot_Holes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Name.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Name() As String
            Get
                Return ResourceManager.GetString("str_Slot_Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Not Named.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Not_Named() As String
            Get
                Return ResourceManager.GetString("str_Slot_Not_Named", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Outline Color.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Outline_Color() As String
            Get
                Return ResourceManager.GetString("str_Slot_Outline_Color", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Pattern.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Pattern() As String
            Get
                Return ResourceManager.GetString("str_Slot_Pattern", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot pattern already has boundary. Do you wish to replace it with the new boundary?.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_pattern_already_has_boundary_Do() As String
            Get
                Return ResourceManager.GetString("str_Slot_pattern_already_has_boundary_Do", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Pattern Must Contain At Least One Slot Hole! Unable To Save!.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Pattern_Must_Contain_At_Least_One() As String
            Get
                Return ResourceManager.GetString("str_Slot_Pattern_Must_Contain_At_Least_One", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot pattern {0} contains slot holes in one or more project. Proceeding will resave all projects after detaching this slot pattern. Would you like to proceed?.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Pattern_sltp_sltp() As String
            Get
                Return ResourceManager.GetString("str_Slot_Pattern_sltp_sltp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot pattern template already exists. Cannot save project until it is resolved..
        '''</summary>
        Public Shared ReadOnly Property str_slot_pattern_template_already_exists() As String
            Get
                Return ResourceManager.GetString("str_slot_pattern_template_already_exists", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Patterns.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Patterns() As String
            Get
                Return ResourceManager.GetString("str_Slot_Patterns", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot pivots.
        '''</summary>
        Public Shared ReadOnly Property str_slot_pivots() As String
            Get
                Return ResourceManager.GetString("str_slot_pivots", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Priming Points.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Priming_Points() As String
            Get
                Return ResourceManager.GetString("str_Slot_Priming_Points", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Product Costs.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Product_Costs() As String
            Get
                Return ResourceManager.GetString("str_Slot_Product_Costs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Properties.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Properties() As String
            Get
                Return ResourceManager.GetString("str_Slot_Properties", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Table.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_Table() As String
            Get
                Return ResourceManager.GetString("str_Slot_Table", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot View.
        '''</summary>
        Public Shared ReadOnly Property str_Slot_View() As String
            Get
                Return ResourceManager.GetString("str_Slot_View", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to slot with that name already exists.
        '''</summary>
        Public Shared ReadOnly Property str_slot_with_that_name_already_exists() As String
            Get
                Return ResourceManager.GetString("str_slot_with_that_name_already_exists", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot with that name already exists.
        '''</summary>
        Public Shared ReadOnly Property str_slot_with_that_name_already_exists1() As String
            Get
                Return ResourceManager.GetString("str_slot_with_that_name_already_exists1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot.
        '''</summary>
        Public Shared ReadOnly Property str_Slot1() As String
            Get
                Return ResourceManager.GetString("str_Slot1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot Conflict.
        '''</summary>
        Public Shared ReadOnly Property str_SlotConflict() As String
            Get
                Return ResourceManager.GetString("str_SlotConflict", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slots were found in multiple source rings. Discard All?.
        '''</summary>
        Public Shared ReadOnly Property str_SlotsWereFoundInMultipleSourceRingsDiscardAll() As String
            Get
                Return ResourceManager.GetString("str_SlotsWereFoundInMultipleSourceRingsDiscardAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Snap To Grid.
        '''</summary>
        Public Shared ReadOnly Property str_Snap_To_Grid() As String
            Get
                Return ResourceManager.GetString("str_Snap_To_Grid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Solid.
        '''</summary>
        Public Shared ReadOnly Property str_Solid() As String
            Get
                Return ResourceManager.GetString("str_Solid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Solving for Iso Value.
        '''</summary>
        Public Shared ReadOnly Property str_Solving_for_Iso_Value() As String
            Get
                Return ResourceManager.GetString("str_Solving_for_Iso_Value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Solving for Isovalue.
        '''</summary>
        Public Shared ReadOnly Property str_Solving_for_Isovalue() As String
            Get
                Return ResourceManager.GetString("str_Solving_for_Isovalue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some holes cannot be updated in the current region..
        '''</summary>
        Public Shared ReadOnly Property str_Some_holes_cannot_be_updated_in_the() As String
            Get
                Return ResourceManager.GetString("str_Some_holes_cannot_be_updated_in_the", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of the cost rules could not be calculated..
        '''</summary>
        Public Shared ReadOnly Property str_Some_of_the_cost_rules_could_not_be() As String
            Get
                Return ResourceManager.GetString("str_Some_of_the_cost_rules_could_not_be", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of the holes could not be changed.  This may be caused by the slot or pattern being assigned to a different stab than it&apos;s target ring..
        '''</summary>
        Public Shared ReadOnly Property str_Some_of_the_holes_could_not_be_changed() As String
            Get
                Return ResourceManager.GetString("str_Some_of_the_holes_could_not_be_changed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of the holes could not be changed.  This may be due to the holes being constrained..
        '''</summary>
        Public Shared ReadOnly Property str_Some_of_the_holes_could_not_be_changed1() As String
            Get
                Return ResourceManager.GetString("str_Some_of_the_holes_could_not_be_changed1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of the holes could not be changed.  This may be caused by the slot hole pattern extending beyond the boundaries of the pattern..
        '''</summary>
        Public Shared ReadOnly Property str_Some_of_the_holes_could_not_be_changed2() As String
            Get
                Return ResourceManager.GetString("str_Some_of_the_holes_could_not_be_changed2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of the holes didn&apos;t change because their patterns don&apos;t allow them to be deleted.  Upon Stab placement, Conformance patterns accommodate all rings touching the stab, and Optimized patterns only accommodate the primary ring..
        '''</summary>
        Public Shared ReadOnly Property str_Some_of_the_holes_didn_change_because() As String
            Get
                Return ResourceManager.GetString("str_Some_of_the_holes_didn_change_because", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some rings.
        '''</summary>
        Public Shared ReadOnly Property str_Some_rings() As String
            Get
                Return ResourceManager.GetString("str_Some_rings", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Some of your licenses are about to expire. Please try closing the form again after Aegis has renewed your license, or after you have renewed your license and paid your outstanding balance.
        '''</summary>
        Public Shared ReadOnly Property str_SomeOfYourLicensesAreAboutToExpirePleaseTryClosingTheFormAgainAfterAegisHasRenewedYourLicense() As String
            Get
                Return ResourceManager.GetString("str_SomeOfYourLicensesAreAboutToExpirePleaseTryClosingTheFormAgainAfterAegisHasRenewedYourLicense", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sometimes when placing slot some of the holes in the pattern get set to &quot;do not drill&quot; because they&apos;re overlapping other non-slot holes..
        '''</summary>
        Public Shared ReadOnly Property str_Sometimes_when_placing_slot_some_of() As String
            Get
                Return ResourceManager.GetString("str_Sometimes_when_placing_slot_some_of", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sonic Conditions.
        '''</summary>
        Public Shared ReadOnly Property str_Sonic_Conditions() As String
            Get
                Return ResourceManager.GetString("str_Sonic_Conditions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sorry the selected template cannot be removed because there are still templates assigned to different rings..
        '''</summary>
        Public Shared ReadOnly Property str_Sorry_the_selected_template_cannot_be() As String
            Get
                Return ResourceManager.GetString("str_Sorry_the_selected_template_cannot_be", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sorry the selected template cannot be removed. Because there is no right-mouse at this time to lock slot..
        '''</summary>
        Public Shared ReadOnly Property str_Sorry_the_selected_template_cannot_be1() As String
            Get
                Return ResourceManager.GetString("str_Sorry_the_selected_template_cannot_be1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sort By Column Header.
        '''</summary>
        Public Shared ReadOnly Property str_Sort_By_Column_Header() As String
            Get
                Return ResourceManager.GetString("str_Sort_By_Column_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sort Hole Listings Table Clockwise.
        '''</summary>
        Public Shared ReadOnly Property str_Sort_Hole_Listings_Table_Clockwise() As String
            Get
                Return ResourceManager.GetString("str_Sort_Hole_Listings_Table_Clockwise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sorting.
        '''</summary>
        Public Shared ReadOnly Property str_Sorting() As String
            Get
                Return ResourceManager.GetString("str_Sorting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sorting Column.
        '''</summary>
        Public Shared ReadOnly Property str_Sorting_Column() As String
            Get
                Return ResourceManager.GetString("str_Sorting_Column", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The table column to sort on.
        '''</summary>
        Public Shared ReadOnly Property str_Sorting_Column_Description() As String
            Get
                Return ResourceManager.GetString("str_Sorting_Column_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sorting Columns.
        '''</summary>
        Public Shared ReadOnly Property str_Sorting_Columns() As String
            Get
                Return ResourceManager.GetString("str_Sorting_Columns", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source.
        '''</summary>
        Public Shared ReadOnly Property str_Source() As String
            Get
                Return ResourceManager.GetString("str_Source", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source Blast.
        '''</summary>
        Public Shared ReadOnly Property str_Source_Blast() As String
            Get
                Return ResourceManager.GetString("str_Source_Blast", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source File.
        '''</summary>
        Public Shared ReadOnly Property str_Source_File() As String
            Get
                Return ResourceManager.GetString("str_Source_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source ring.
        '''</summary>
        Public Shared ReadOnly Property str_Source_ring() As String
            Get
                Return ResourceManager.GetString("str_Source_ring", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source.
        '''</summary>
        Public Shared ReadOnly Property str_Source1() As String
            Get
                Return ResourceManager.GetString("str_Source1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to South.
        '''</summary>
        Public Shared ReadOnly Property str_South() As String
            Get
                Return ResourceManager.GetString("str_South", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to South Text.
        '''</summary>
        Public Shared ReadOnly Property str_South_Text() As String
            Get
                Return ResourceManager.GetString("str_South_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Southeast Text.
        '''</summary>
        Public Shared ReadOnly Property str_Southeast_Text() As String
            Get
                Return ResourceManager.GetString("str_Southeast_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Southwest Text.
        '''</summary>
        Public Shared ReadOnly Property str_Southwest_Text() As String
            Get
                Return ResourceManager.GetString("str_Southwest_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Space between hole cells.
        '''</summary>
        Public Shared ReadOnly Property str_Space_between_hole_cells() As String
            Get
                Return ResourceManager.GetString("str_Space_between_hole_cells", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Space between hole cells vertically.
        '''</summary>
        Public Shared ReadOnly Property str_Space_between_hole_cells_vertically() As String
            Get
                Return ResourceManager.GetString("str_Space_between_hole_cells_vertically", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Spacing.
        '''</summary>
        Public Shared ReadOnly Property str_Spacing() As String
            Get
                Return ResourceManager.GetString("str_Spacing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Spacing Overlap.
        '''</summary>
        Public Shared ReadOnly Property str_Spacing_Overlap() As String
            Get
                Return ResourceManager.GetString("str_Spacing_Overlap", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Spacing to Burden Ratio.
        '''</summary>
        Public Shared ReadOnly Property str_Spacing_to_Burden_Ratio() As String
            Get
                Return ResourceManager.GetString("str_Spacing_to_Burden_Ratio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Spacing.
        '''</summary>
        Public Shared ReadOnly Property str_Spacing1() As String
            Get
                Return ResourceManager.GetString("str_Spacing1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span valign=&apos;middle&apos;&gt;&lt;a href=&apos;&apos;&gt;See all solutions...&lt;/a&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_valign_middle_href_link_see_all() As String
            Get
                Return ResourceManager.GetString("str_span_valign_middle_href_link_see_all", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;&lt;span/&gt;&lt;span width=&apos;{1}&apos;&gt;Details&lt;span/&gt; .
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Bar_span_span_width_Details() As String
            Get
                Return ResourceManager.GetString("str_span_width_Bar_span_span_width_Details", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Energy&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Mag Per Hole&lt;/span&gt;&lt;span width=&apos;95&apos;&gt;No. Holes&lt;/span&gt;&lt;span width=&apos;95&apos;&gt;Total (lbs)&lt;/span&gt;&lt;span width=&apos;80&apos;&gt;Density&lt;/span&gt;&lt;span width=&apos;80&apos;&gt;Energy&lt;/span&gt;&lt;span width=&apos;80&apos;&gt;Velocity&lt;/span&gt;&lt;span width=&apos;85&apos;&gt;Air Gap&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Energy_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Energy_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Number&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;No. Features&lt;/span&gt;&lt;span width=&apos;{3}&apos;&gt;No. Rows&lt;/span&gt;&lt;span width=&apos;{4}&apos;&gt;Holes/Row&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Spacing_Overlap&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Slot_Spaces/Hole Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Slot_Spaces/Hole Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Imperial_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Imperial_span_span_width5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Number&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width1() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;No. Features&lt;/span&gt;&lt;span width=&apos;{3}&apos;&gt;No. Rows&lt;/span&gt;&lt;span width=&apos;{4}&apos;&gt;Holes/Row&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width2() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Spacing_Overlap&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width3() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Slot_Spaces/Hole Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width4() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Slot_Spaces/Hole Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Metric_span_span_width5() As String
            Get
                Return ResourceManager.GetString("str_span_width_Metric_span_span_width5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Stab#&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Hole Count&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Other_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Other_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Stab&lt;/span&gt;&lt;span width=&apos;{3}&apos;&gt;Hole Count&lt;/span&gt;&lt;span width=&apos;{4}&apos;&gt;Height&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Others_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Others_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number&lt;/span&gt;&lt;span width=&apos;{3}&apos;&gt;Number of Holes&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_Pascal_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_Pascal_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Slot Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Spacing/Hole Spacing&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Number of Holes/Spaces&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Stab&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Area (ft &lt;sup&gt;2&lt;/sup&gt;))&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width_Area() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Area", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Stab&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Area (m&lt;sup&gt;2&lt;/sup&gt;)) &lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width_Area1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Area1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Shot&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Bulk Energy (lb/yd&lt;sup&gt;3&lt;/sup&gt;)&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width_Bulk_energy() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt;&lt;span width=&apos;{1}&apos;&gt;Shot&lt;/span&gt;&lt;span width=&apos;{2}&apos;&gt;Bulk Energy (J/m&lt;sup&gt;3&lt;/sup&gt;)&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width_Bulk_energy1() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Bulk_energy1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &lt;span width=&apos;{0}&apos;&gt;Name&lt;/span&gt; &lt;span width=&apos;{1}&apos;&gt;Cost{2}&lt;/span&gt;.
        '''</summary>
        Public Shared ReadOnly Property str_span_width_span_span_width_Cost() As String
            Get
                Return ResourceManager.GetString("str_span_width_span_span_width_Cost", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
