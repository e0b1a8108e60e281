/*
 * Fixed, untranslated texts, grouped in nested static classes; the nested group holds the log
 * lines written while a licence is searched for, found, turned into the program's own licence and
 * checked asynchronously. Being const, each value is copied into the assemblies that use it when
 * they are built, so a changed text shows up there only after they are rebuilt.
 */
namespace calmeZo.GlobalResources
{
    /// <summary>
    /// Texts of the program that are not translated.
    /// </summary>
    public static class Constants
    {
        /// <summary>
        /// The log lines of the Vulcan licence manager, as their names read.
        /// </summary>
        public static class IREDESLoggingMessages
        {
            public const string VulcanLicenseSearchStart = "Searching for a Vulcan license.";
            public const string VulcanLicenseFound = "Vulcan license found.";
            public const string CreateIREDESLicense = "Creating the license from the Vulcan license.";
            public const string CreateAndStartVulcanLicenseFinder = "No valid Vulcan license: the license finder is not started.";
            public const string AfterApplicationDisabled = "The application was disabled after the Vulcan license was obtained.";
            public const string RestartApplication = "Restarting the application.";
            /// <summary>
            /// This is the only text in the group with a format slot: {0} takes the failure and
            /// must be filled through string.Format with one argument, or the braces are logged as
            /// they stand.
            /// </summary>
            public const string LicenseSearchWorkerError = "The Vulcan license search failed: {0}";
            public const string VulcanLicenseCheckAsyncCancelled = "The Vulcan license check was cancelled.";
            public const string VulcanLicenseCheckAsyncError = "The Vulcan license check failed.";
            public const string VulcanLicenseCheckAsyncNullReturnValue = "The Vulcan license check returned no value.";
            public const string VulcanLicenseCheckAsyncComplete = "The Vulcan license check is complete.";
        }
    }
}
