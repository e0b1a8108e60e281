using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// LicenseImported is zero; the others are distinct failure causes.
  /// </summary>
  public enum LicenseImportResult
  {
    [Description("License successfully imported")]
    LicenseImported,
    [Description("Incorrect license date")]
    LicenseDateIncorrect,
    [Description("License validation error")]
    LicenseValidationError,
    [Description("License import error")]
    LicenseImportError,
    [Description("License already imported")]
    LicenseAlreadyImported,
  }
}
