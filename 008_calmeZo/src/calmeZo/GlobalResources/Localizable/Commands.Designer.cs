namespace calmeZo.GlobalResources.Localizable {
    /// <summary>
    ///  FOR INTERNAL USE ONLY:
    ///  Class used to resolve strings and other resources in the current language or a language specified by the developer. 
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(global::calmeZo.Licensing.AssemblyLicenseProvider))]
    public partial class Commands {
        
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("calmeZo.GlobalResources.Localizable.Commands", typeof(Commands).Assembly);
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
        ///  Looks up a localized string similar to Update priming point delay.
        /// </summary>
        public static string str_Update_Priming_Point_Delay {
            get {
                return ResourceManager.GetString("str_Update_Priming_Point_Delay", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to "Update priming point {n} delay. {n} is a placeholder for the priming point number..
        /// </summary>
        public static string str_Update_Priming_Point_Delay_Number {
            get {
                return ResourceManager.GetString("str_Update_Priming_Point_Delay_Number", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to "Update priming point {n} delay. {n} is a placeholder for the priming point number..
        /// </summary>
        public static string str_Update_Priming_Point_Delay_Numbers {
            get {
                return ResourceManager.GetString("str_Update_Priming_Point_Delay_Numbers", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Update priming point delays.
        /// </summary>
        public static string str_Update_Priming_Point_Delays {
            get {
                return ResourceManager.GetString("str_Update_Priming_Point_Delays", resourceCulture);
            }
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static Commands() {
            global::System.ComponentModel.LicenseManager.Validate( typeof(global::calmeZo.GlobalResources.Localizable.Commands));
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal Commands() {
        }
    }
}
