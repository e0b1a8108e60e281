/*
 * Outcomes of activating a server, each with a display Description. Values are implicit, so
 * Activated is 6, and inserting a member above it shifts every later number.
 */
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  public enum ActivateServerResult
  {
    [Description("Certificate bundle doesn't contain any activation.")]
    NoActivationFound,
    [Description("This activation key has already been used.")]
    ActivationKeyAlreadyUsed,
    [Description("Unable to process certificate bundle")]
    ProcessCertificateBundleError,
    [Description("Unable to find machine with the corresponding fingerprint")]
    MachineFingerprintError,
    [Description("Invalid activation key")]
    ActivationKeyError,
    [Description("SSL configuration error")]
    SslConfigurationError,
    [Description("Activated")]
    Activated,
    [Description("Unknown error")]
    Unknown,
  }
}
