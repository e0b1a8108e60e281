namespace calmeZo.Licensing.Common
{
    /// <summary>
    /// The keys under which Settings keeps its values, and its log messages (the class was not
    /// among the sources; each key is the name of its property).
    /// </summary>
    internal static class Constants
    {
        public const string MinimizeToTaskBarKey = "MinimizeToTaskBar";
        public const string DisplayMinimizeToTaskBarTooltipKey = "DisplayMinimizeToTaskBarTooltip";
        public const string ArchiveLogsOlderThanKey = "ArchiveLogsOlderThan";
        public const string DeleteArchivesOlderThanKey = "DeleteArchivesOlderThan";
        public const string ApiPortKey = "ApiPort";
        public const string LicensingUrlKey = "LicensingUrl";
        public const string LicensingIpKey = "LicensingIp";
        public const string ClientTimerTriggerTimeKey = "ClientTimerTriggerTime";
        public const string AutomaticallyRenewLicensesKey = "AutomaticallyRenewLicenses";
        public const string LicenseCheckoutTimeKey = "LicenseCheckoutTime";
        public const string MaximumLicenseCheckoutTimeKey = "MaximumLicenseCheckoutTime";
        public const string MinutesToLicenseExpirationKey = "MinutesToLicenseExpiration";

        public const string TempDatabaseFileSuffix = ".json";
        public const string PropertyChangedLogSuffix = " changed";
        public const string LoadSettingsErrorMessage = "Could not load the settings";
        public const string ReadLocalServerLocationErrorMessage = "Could not read the licensing server's location from its settings";
    }

    /// <summary>
    /// Names that the certificates carry (the class was not among the sources).
    /// </summary>
    internal static class CommonConstants
    {
        public const string ApplicationName = "calmeZo.Licensing";
        public const string ClientNamePrefix = "DC=";
    }
}
