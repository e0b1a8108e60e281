using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Result of checking a license deletion approval; LicenseNotFound is zero, so it is the default.
  /// </summary>
  public enum LicenseDeletionApprovalValidation
  {
    [Description("Not found")]
    LicenseNotFound,
    [Description("Approval validated")]
    Valid,
    [Description("Invalid approval")]
    Invalid,
  }
}
