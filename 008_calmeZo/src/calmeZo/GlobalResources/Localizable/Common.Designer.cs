namespace calmeZo.GlobalResources.Localizable {
    /// <summary>
    ///  FOR INTERNAL USE ONLY:
    ///  Class used to resolve strings and other resources in the current language or a language specified by the developer. 
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(global::calmeZo.Licensing.AssemblyLicenseProvider))]
    public partial class Common {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        /// <summary>
        ///  FOR INTERNAL USE ONLY:
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode", Justification="Needed when generating HTML help")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("calmeZo.GlobalResources.Localizable.Common", typeof(Common).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///  FOR INTERNAL USE ONLY:
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode", Justification="Needed when generating HTML help")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to A.
        /// </summary>
        public static string A {
            get {
                return ResourceManager.GetString("A", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Ascending.
        /// </summary>
        public static string str_Ascending {
            get {
                return ResourceManager.GetString("str_Ascending", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Attempting to copy to.
        /// </summary>
        public static string str_Attempting_to_copy_to_failed {
            get {
                return ResourceManager.GetString("str_Attempting_to_copy_to_failed", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to By Length....
        /// </summary>
        public static string str_By_Length_Ellipsis {
            get {
                return ResourceManager.GetString("str_By_Length_Ellipsis", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to By Rod Count....
        /// </summary>
        public static string str_By_Rod_Count_Ellipsis {
            get {
                return ResourceManager.GetString("str_By_Rod_Count_Ellipsis", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Cancel.
        /// </summary>
        public static string str_Cancel {
            get {
                return ResourceManager.GetString("str_Cancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Center Hole.
        /// </summary>
        public static string str_Center_Hole {
            get {
                return ResourceManager.GetString("str_Center_Hole", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Explosive loaded in the central part of the ammonium nitrate/fuel oil rods..
        /// </summary>
        public static string str_Center_Hole_Description {
            get {
                return ResourceManager.GetString("str_Center_Hole_Description", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Charge Count.
        /// </summary>
        public static string str_Charge_Count {
            get {
                return ResourceManager.GetString("str_Charge_Count", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Charge Count.
        /// </summary>
        public static string str_Charge_Count_Compact {
            get {
                return ResourceManager.GetString("str_Charge_Count_Compact", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Closest to Reference Line.
        /// </summary>
        public static string str_Closest_to_Reference_Line {
            get {
                return ResourceManager.GetString("str_Closest_to_Reference_Line", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to contain.
        /// </summary>
        public static string str_contain {
            get {
                return ResourceManager.GetString("str_contain", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to criteria.
        /// </summary>
        public static string str_criteria {
            get {
                return ResourceManager.GetString("str_criteria", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to current.
        /// </summary>
        public static string str_current {
            get {
                return ResourceManager.GetString("str_current", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Descending.
        /// </summary>
        public static string str_Descending {
            get {
                return ResourceManager.GetString("str_Descending", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Distance from start of reference line.
        /// </summary>
        public static string str_Distance_from_start_of_reference_line {
            get {
                return ResourceManager.GetString("str_Distance_from_start_of_reference_line", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to do not contain.
        /// </summary>
        public static string str_do_not_contain {
            get {
                return ResourceManager.GetString("str_do_not_contain", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to edit criteria.
        /// </summary>
        public static string str_edit_criteria {
            get {
                return ResourceManager.GetString("str_edit_criteria", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to edit style.
        /// </summary>
        public static string str_edit_style {
            get {
                return ResourceManager.GetString("str_edit_style", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Enter Desired Rod Count.
        /// </summary>
        public static string str_Enter_Desired_Rod_Count {
            get {
                return ResourceManager.GetString("str_Enter_Desired_Rod_Count", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Weight of Explosive in this Firing Pattern Configuration..
        /// </summary>
        public static string str_Explosive_Weight {
            get {
                return ResourceManager.GetString("str_Explosive_Weight", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Weight of Explosive.
        /// </summary>
        public static string str_Explosive_Weight_Compact {
            get {
                return ResourceManager.GetString("str_Explosive_Weight_Compact", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Failed to open Project.
        /// </summary>
        public static string str_Failed_to_open_project {
            get {
                return ResourceManager.GetString("str_Failed_to_open_project", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to filters a list of string based on if it contains.
        /// </summary>
        public static string str_filters_a_list_of_string_based_on_if_it_contains {
            get {
                return ResourceManager.GetString("str_filters_a_list_of_string_based_on_if_it_contains", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to filters a list of string based on if it does not.
        /// </summary>
        public static string str_filters_a_list_of_string_based_on_if_it_does_not {
            get {
                return ResourceManager.GetString("str_filters_a_list_of_string_based_on_if_it_does_not", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Generated by Aegis.
        /// </summary>
        public static string str_Generated_by_Aegis {
            get {
                return ResourceManager.GetString("str_Generated_by_Aegis", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Grains.
        /// </summary>
        public static string str_Grains {
            get {
                return ResourceManager.GetString("str_Grains", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Grams.
        /// </summary>
        public static string str_Grams {
            get {
                return ResourceManager.GetString("str_Grams", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Imperial.
        /// </summary>
        public static string str_Imperial {
            get {
                return ResourceManager.GetString("str_Imperial", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Kilograms.
        /// </summary>
        public static string str_Kilograms {
            get {
                return ResourceManager.GetString("str_Kilograms", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Lowest Delay.
        /// </summary>
        public static string str_Lowest_Delay {
            get {
                return ResourceManager.GetString("str_Lowest_Delay", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Metric.
        /// </summary>
        public static string str_Metric {
            get {
                return ResourceManager.GetString("str_Metric", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Ok.
        /// </summary>
        public static string str_Ok {
            get {
                return ResourceManager.GetString("str_Ok", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to override style.
        /// </summary>
        public static string str_override_style {
            get {
                return ResourceManager.GetString("str_override_style", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Paste.
        /// </summary>
        public static string str_Paste {
            get {
                return ResourceManager.GetString("str_Paste", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Pasting Data From Clipboard.
        /// </summary>
        public static string str_PasteDataFromClipboard {
            get {
                return ResourceManager.GetString("str_PasteDataFromClipboard", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Pounds.
        /// </summary>
        public static string str_Pounds {
            get {
                return ResourceManager.GetString("str_Pounds", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Priming Point Count.
        /// </summary>
        public static string str_Priming_Point_Count {
            get {
                return ResourceManager.GetString("str_Priming_Point_Count", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Priming Point Count.
        /// </summary>
        public static string str_Priming_Point_Count_Compact {
            get {
                return ResourceManager.GetString("str_Priming_Point_Count_Compact", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to This Project was saved in a newer version of Aegis. Update Aegis to open this project..
        /// </summary>
        public static string str_Project_saved_in_newer_version_of_Aegis {
            get {
                return ResourceManager.GetString("str_Project_saved_in_newer_version_of_Aegis", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to rank.
        /// </summary>
        public static string str_rank {
            get {
                return ResourceManager.GetString("str_rank", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Ring Name.
        /// </summary>
        public static string str_Ring_Name {
            get {
                return ResourceManager.GetString("str_Ring_Name", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Rod Count.
        /// </summary>
        public static string str_Rod_Count {
            get {
                return ResourceManager.GetString("str_Rod_Count", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Rod Count.
        /// </summary>
        public static string str_Rod_Count_Compact {
            get {
                return ResourceManager.GetString("str_Rod_Count_Compact", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to slice style.
        /// </summary>
        public static string str_slice_style {
            get {
                return ResourceManager.GetString("str_slice_style", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to slice visible.
        /// </summary>
        public static string str_slice_visible {
            get {
                return ResourceManager.GetString("str_slice_visible", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Sort Order.
        /// </summary>
        public static string str_Sort_Order {
            get {
                return ResourceManager.GetString("str_Sort_Order", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Order of Blast. This is performed for the entire ring..
        /// </summary>
        public static string str_Sort_Order_Description {
            get {
                return ResourceManager.GetString("str_Sort_Order_Description", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Sort Rings By.
        /// </summary>
        public static string str_Sort_Rings_By {
            get {
                return ResourceManager.GetString("str_Sort_Rings_By", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Values are used to sort the rings in the Tree..
        /// </summary>
        public static string str_Sort_Rings_By_Description {
            get {
                return ResourceManager.GetString("str_Sort_Rings_By_Description", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Style.
        /// </summary>
        public static string str_Style {
            get {
                return ResourceManager.GetString("str_Style", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Metric Tonnes.
        /// </summary>
        public static string str_Tonnes {
            get {
                return ResourceManager.GetString("str_Tonnes", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Tons.
        /// </summary>
        public static string str_Tons {
            get {
                return ResourceManager.GetString("str_Tons", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Units.
        /// </summary>
        public static string str_Units_ {
            get {
                return ResourceManager.GetString("str_Units_", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Unknown.
        /// </summary>
        public static string str_Unknown {
            get {
                return ResourceManager.GetString("str_Unknown", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Unsupported version.
        /// </summary>
        public static string str_Unsupported_version {
            get {
                return ResourceManager.GetString("str_Unsupported_version", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Update Rod Count.
        /// </summary>
        public static string str_Update_Rod_Count {
            get {
                return ResourceManager.GetString("str_Update_Rod_Count", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Visible.
        /// </summary>
        public static string str_Visible {
            get {
                return ResourceManager.GetString("str_Visible", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to wireframe style.
        /// </summary>
        public static string str_wireframe_style {
            get {
                return ResourceManager.GetString("str_wireframe_style", resourceCulture);
            }
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static Common() {
            global::System.ComponentModel.LicenseManager.Validate( typeof(global::calmeZo.GlobalResources.Localizable.Common));
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal Common() {
        }
    }
}
