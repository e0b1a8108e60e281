using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Outcomes of checking a license back in; CheckedIn is zero and the only success, and the rest
  /// say why it failed.
  /// </summary>
  public enum LicenseCheckInResult
  {
    [Description("License successfully checked in")]
    CheckedIn,
    [Description("License not found")]
    NotFound,
    [Description("License not assigned to a machine")]
    NotAssigned,
    [Description("License not assinged to the requesting machine")]
    NotAssignedToRequestingMachine,
  }
}
