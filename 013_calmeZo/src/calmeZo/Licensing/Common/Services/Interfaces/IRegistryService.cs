using calmeZo.Licensing.Common.Extensions;
using System;

namespace calmeZo.Licensing.Common.Services.Interfaces
{
  /// <summary>
  /// Activation-key checks and registration keyed by Guid; RegisterActivationKey reports success or
  /// why registration did not happen.
  /// </summary>
  public interface IRegistryService
  {
    bool ActivationKeyExists();

    bool IsValidActivationKey(Guid activationId);

    bool HasActivationKeyAlreadyBeenUsed(Guid activationId);

    ActivationKeyRegistrationResult RegisterActivationKey(Guid activationId);
  }
}
