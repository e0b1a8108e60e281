using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// NotRegistered is zero; RegistrationMatchesDifferentServer is 5, and the values after it
  /// follow on implicitly.
  /// </summary>
  public enum RegistrationStatus
  {
    [Description("Not Registered")]
    NotRegistered,
    [Description("Registered")]
    Registered,
    [Description("Invalid Registration")]
    Invalid,
    [Description("Banned")]
    Banned,
    [Description("Error")]
    Error,
    [Description("Registration Matches Different Server")]
    RegistrationMatchesDifferentServer, // 0x00000005
    [Description("Registration Expired")]
    RegistrationExpired,
    [Description("New Registration")]
    New,
    [Description("Registration Updated")]
    Updated,
  }
}
