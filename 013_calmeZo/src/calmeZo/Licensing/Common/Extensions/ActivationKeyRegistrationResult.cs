/*
 * Results of registering an activation key. The first two share descriptions with
 * ActivateServerResult, and only ActivationKeyRegistered reports success.
 */
using System.ComponentModel;

namespace calmeZo.Licensing.Common.Extensions
{
  public enum ActivationKeyRegistrationResult
  {
    [Description("Certificate bundle doesn't contain any activation.")]
    NoActivationFound,
    [Description("This activation key has already been used.")]
    ActivationKeyAlreadyUsed,
    [Description("Activation key successfully registered.")]
    ActivationKeyRegistered,
  }
}
