#nullable enable
using System.Linq;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Models;
using calmeZo.Licensing.Models.Schema;

namespace calmeZo.Licensing.Models.Extensions;

///<summary>
/// <see cref="LicenseModule" /> is a static class that filters a collection of licenses based on different
/// criteria.
///
/// <list type="bullet">
/// <item>
/// <term>
/// <see cref="DesignerOnlyLicenses" />
/// </term>
/// <description>filters the licenses that only have a designer module</description>
/// </item>
/// <item>
/// <term>
/// <see cref="AnalyzerOnlyLicenses" />
/// </term>
/// <description>filters the licenses that only have an analyzer module</description>
/// </item>
/// <item>
/// <term>
/// <see cref="DesignerAnalyzerLicenses" />
/// </term>
/// <description>
/// filters the licenses that have both a designer and an analyzer module.
/// </description>
/// </item>
/// </list>
///</summary>
public static class LicenseModule
{
    ///<summary>
    /// Filters the licenses that have a designer module but no analyzer module.
    ///</summary>
    ///<param name="licenses">The collection of licenses to filter.</param>
    ///<returns>A collection of licenses that have a designer module but no analyzer module.</returns>
    public static System.Collections.Generic.ICollection<Certificate> DesignerOnlyLicenses(
        this System.Collections.Generic.IEnumerable<Certificate> licenses)
    {
        // Every license must have a public certificate, because GetCertificateInformation returns
        // null otherwise and the ! does not guard against it. The information is extracted twice
        // for each license. The list is built at once rather than left as a deferred query.
        return
        [
            .. licenses.Where(e => !CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasAnalyzer() &&
                                   CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasDesigner())
        ];
    }

    ///<summary>
    /// Returns a collection of licenses that only have an analyzer module and no designer module.
    ///</summary>
    ///<param name="licenses">The collection of licenses to filter.</param>
    ///<returns>A collection of licenses that only have an analyzer module and no designer module.</returns>
    public static System.Collections.Generic.ICollection<Certificate> AnalyzerOnlyLicenses(
        this System.Collections.Generic.IEnumerable<Certificate> licenses)
    {
        // This is the mirror of DesignerOnlyLicenses: analyzer set and designer clear. A license
        // with neither bit set falls into none of the three filters.
        return
        [
            .. licenses.Where(e => CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasAnalyzer() &&
                                   !CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasDesigner())
        ];
    }

    ///<summary>
    /// Filters the licenses that have both designer and analyzer modules.
    ///</summary>
    ///<param name="licenses">The collection of licenses to filter.</param>
    ///<returns>A collection of licenses that have both designer and analyzer modules.</returns>
    public static System.Collections.Generic.ICollection<Certificate> DesignerAnalyzerLicenses(
        this System.Collections.Generic.IEnumerable<Certificate> licenses)
    {
        // Both bits must be set. The three filters never overlap, so one license can appear in at
        // most one of their results.
        return
        [
            .. licenses.Where(e => CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasAnalyzer() &&
                                   CertificateModule.GetCertificateInformation(e)!.LicenseModules.HasDesigner())
        ];
    }

    ///<summary>
    /// Determines whether the specified <see cref="LicenseModules" /> instance has a designer module enabled.
    ///</summary>
    ///<param name="licenseModule">The <see cref="LicenseModules" /> instance to check.</param>
    ///<returns>True if the designer module is enabled; otherwise, false.</returns>
    public static bool HasDesigner(this LicenseModules licenseModule)
    {
        // Only the lowest bit of the value counts. For example, 3 and 1 give true, while 2 and 0
        // give false.
        return ((int)licenseModule.DesignerModule & 1) != 0;
    }

    ///<summary>
    /// Determines whether the given license module has the analyzer module enabled.
    ///</summary>
    ///<param name="licenseModule">The license module to check.</param>
    ///<returns>True if the license module has the analyzer module enabled; otherwise, false.</returns>
    public static bool HasAnalyzer(this LicenseModules licenseModule)
    {
        // Same lowest-bit test as HasDesigner, applied to AnalyzerModule, so a value of 4 gives
        // false.
        return ((int)licenseModule.AnalyzerModule & 1) != 0;
    }
}
