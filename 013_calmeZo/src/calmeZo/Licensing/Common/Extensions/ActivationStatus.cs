using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  /// <summary>
  /// Activation state with explicit values, so Unknown is the zero default.
  /// </summary>
  public enum ActivationStatus
  {
    [Description("Unknown")]
    Unknown = 0,
    [Description("Not Activated")]
    NotActivated = 1,
    [Description("Activated")]
    Activated = 2,
  }
}
