namespace calmeZo.Licensing.Common
{
    /// <summary>
    /// The licence providers that the part's classes name; they were not among the sources. They
    /// are the part's own provider, AppLicenseProvider, under the names its callers give.
    /// </summary>
    internal class LicensingCommonCS : global::Licensing.AppLicenseProvider
    {
    }

    internal class CustomObfuscateLicenseProvider : global::Licensing.AppLicenseProvider
    {
    }
}
