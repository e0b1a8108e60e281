namespace calmeZo.GlobalResources.Localizable {
    /// <summary>
    ///  FOR INTERNAL USE ONLY:
    ///  Class used to resolve strings and other resources in the current language or a language specified by the developer. 
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(global::calmeZo.Licensing.AssemblyLicenseProvider))]
    public partial class Dialogs {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static Dialogs() {
            global::System.ComponentModel.LicenseManager.Validate( typeof(global::calmeZo.GlobalResources.Localizable.Dialogs));
        }
        
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal Dialogs() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("calmeZo.GlobalResources.Localizable.Dialogs", typeof(Dialogs).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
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
        ///   Looks up a localized string similar to calmeZo Aegis is unable to proceed without a valid license. You can proceed with a limited capacity, with read only projects and no blast styles..
        /// </summary>
        public static string str_AegisIsAbleToProceedWithoutALicenseInALimitedCapacity {
            get {
                return ResourceManager.GetString("str_AegisIsAbleToProceedWithoutALicenseInALimitedCapacity", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Cancel.
        /// </summary>
        public static string str_Cancel {
            get {
                return ResourceManager.GetString("str_Cancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Close.
        /// </summary>
        public static string str_Close {
            get {
                return ResourceManager.GetString("str_Close", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Continue.
        /// </summary>
        public static string str_Continue {
            get {
                return ResourceManager.GetString("str_Continue", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Discard.
        /// </summary>
        public static string str_Discard {
            get {
                return ResourceManager.GetString("str_Discard", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Discarding all changes now will mean that they are lost. Do you want to continue?.
        /// </summary>
        public static string str_DiscardChanges {
            get {
                return ResourceManager.GetString("str_DiscardChanges", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do not Save.
        /// </summary>
        public static string str_DoNotSave {
            get {
                return ResourceManager.GetString("str_DoNotSave", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to continue with Read Only Aegis?.
        /// </summary>
        public static string str_DoYouWantToContinueWithReadOnlyAegis {
            get {
                return ResourceManager.GetString("str_DoYouWantToContinueWithReadOnlyAegis", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Error.
        /// </summary>
        public static string str_Error {
            get {
                return ResourceManager.GetString("str_Error", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Error Attaching Logs.
        /// </summary>
        public static string str_Error_Attaching_Logs {
            get {
                return ResourceManager.GetString("str_Error_Attaching_Logs", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Error Generating Email.
        /// </summary>
        public static string str_Error_Generating_Email {
            get {
                return ResourceManager.GetString("str_Error_Generating_Email", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Exit.
        /// </summary>
        public static string str_Exit {
            get {
                return ResourceManager.GetString("str_Exit", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The calmeZo Aegis folder is not accessible. This might be due to the calmeZo Aegis folder locked by other users..
        /// </summary>
        public static string str_calmeZo_Aegis_folder_is_not_accessible {
            get {
                return ResourceManager.GetString("str_calmeZo_Aegis_folder_is_not_accessible", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to calmeZo Licensing.
        /// </summary>
        public static string str_calmeZoLicensing {
            get {
                return ResourceManager.GetString("str_calmeZoLicensing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to One or more licenses have expired. Aegis needs to renew your license(s) before continuing..
        /// </summary>
        public static string str_LicensesHaveExpiredAegisNeedsToRenewYourLicensesBeforeContinuing {
            get {
                return ResourceManager.GetString("str_LicensesHaveExpiredAegisNeedsToRenewYourLicensesBeforeContinuing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Logs Folder Missing.
        /// </summary>
        public static string str_Logs_Folder_Missing {
            get {
                return ResourceManager.GetString("str_Logs_Folder_Missing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move Rings.
        /// </summary>
        public static string str_Move_Rings {
            get {
                return ResourceManager.GetString("str_Move_Rings", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to No.
        /// </summary>
        public static string str_No {
            get {
                return ResourceManager.GetString("str_No", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to No Log Files Found.
        /// </summary>
        public static string str_No_Log_Files_Found {
            get {
                return ResourceManager.GetString("str_No_Log_Files_Found", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to OK.
        /// </summary>
        public static string str_OK {
            get {
                return ResourceManager.GetString("str_OK", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Open File Location.
        /// </summary>
        public static string str_Open_File_Location {
            get {
                return ResourceManager.GetString("str_Open_File_Location", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to part of the software&apos;s functionality is Read Only. Please contact calmeZo Resources.
        /// </summary>
        public static string str_ReadOnlyAutomaticallyOnStartup {
            get {
                return ResourceManager.GetString("str_ReadOnlyAutomaticallyOnStartup", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Retry.
        /// </summary>
        public static string str_Retry {
            get {
                return ResourceManager.GetString("str_Retry", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Save.
        /// </summary>
        public static string str_Save {
            get {
                return ResourceManager.GetString("str_Save", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The total size of all the log files exceed the maximum size, therefore aren&apos;t attached..
        /// </summary>
        public static string str_Too_Large_Log_Files_To_Attach {
            get {
                return ResourceManager.GetString("str_Too_Large_Log_Files_To_Attach", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Warning.
        /// </summary>
        public static string str_Warning {
            get {
                return ResourceManager.GetString("str_Warning", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Yes.
        /// </summary>
        public static string str_Yes {
            get {
                return ResourceManager.GetString("str_Yes", resourceCulture);
            }
        }
    }
}
