namespace calmeZo.Licensing.Client
{
    /// <summary>
    /// The log messages of the licensing client (the class was not among the sources).
    /// </summary>
    internal static class Constants
    {
        public const string Server = "Server ";
        public const string WillBeChecked = " will be checked for licenses";
        public const string ServerDoesNotHaveDesignerOrAnalyzerLicenses = "Server {0} on port {1} has no designer or analyzer licenses to give";
        public const string AnalyzerLicenseNotPresent = "An analyzer license is already stored; none is requested";
        public const string DesignerLicenseNotPresent = "A designer license is already stored; none is requested";
    }
}
