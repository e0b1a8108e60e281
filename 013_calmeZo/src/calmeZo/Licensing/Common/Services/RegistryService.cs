using System;
using System.Runtime.CompilerServices;
using Microsoft.Win32;
using Serilog;
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Licensing.Common.Services.Interfaces;

namespace calmeZo.Licensing.Common.Services
{
	/// <summary>
	/// Registry service with functionality for reading and updating the activation key.
	/// </summary>
	public class RegistryService : IRegistryService
	{
		/// <summary>
		/// The activation key.
		/// </summary>
		private const string ActivationKey = @"ServerActivationId";

		/// <summary>
		/// The registry key
		/// </summary>
		private readonly RegistryKey _registryKey;

		/// <summary>
		/// Logger
		/// </summary>
		private readonly ILogger _logger;

		/// <summary>
		/// Check if an activation key exists in the registry.
		/// </summary>
		/// <returns>True|False</returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool ActivationKeyExists()
		{
			// An empty stored value counts as no key.
			var archivedValue = GetArchivedValue();
			return !string.IsNullOrEmpty(archivedValue);
		}
		
		/// <summary>
		/// Check if the activation key is valid - so is match the one stored in registry.
		/// </summary>
		/// <param name="activationId">The registration to be verified</param>
		/// <returns>True | False</returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool IsValidActivationKey(Guid activationId)
		{
			// Get the activation key
			var currentActivationKey = GetArchivedValue();

			// The stored value is the password worked out from the activation id, not the id
			// itself. The stored value and the one worked out now have to match exactly.
			var activationPassword = MachineInformationService.CalculatePassword(activationId.ToString());
			// With no stored value, the result is false even if the password worked out is also
			// empty.
			if (string.IsNullOrEmpty(currentActivationKey)) return false;

			//  Compare the two values
			return (activationPassword ?? string.Empty) == currentActivationKey;
		}

		/// <summary>
		/// Checks if a registration key has already been used - found in the registry.
		/// </summary>
		/// <param name="activationId">The registration to verified</param>
		/// <returns>True | False</returns>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public bool HasActivationKeyAlreadyBeenUsed(Guid activationId)
		{
			var currentActivationKey = GetArchivedValue();

			_logger.Information("Archive value retrieved from registry: " + (string.IsNullOrEmpty(currentActivationKey) ? "No" : "Yes"));
			var activationPassword = MachineInformationService.CalculatePassword(activationId.ToString());
			_logger.Information("Current value: " + (string.IsNullOrEmpty(activationPassword) ? "No" : "Yes"));

			// Unlike IsValidActivationKey, an empty password worked out here also gives false, so
			// two empty values never count as a match.
			if (string.IsNullOrEmpty(currentActivationKey) || string.IsNullOrEmpty(activationPassword))
			{
				return false;
			}

			return activationPassword == currentActivationKey;
		}

		/// <summary>
		/// Registers the activation key.
		/// </summary>
		/// <param name="activationId">The registration to verified</param>
		/// <returns>ActivationKeyResult</returns>
		/// <seealso cref="ActivationKeyRegistrationResult"/>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public ActivationKeyRegistrationResult RegisterActivationKey(Guid activationId)
		{
			// Registering the same activation id again is refused, but a different id overwrites
			// the stored value. So only the last registered key stays valid.
			if (HasActivationKeyAlreadyBeenUsed(activationId))
				return ActivationKeyRegistrationResult.ActivationKeyAlreadyUsed;

			var savedActivationKey = MachineInformationService.CalculatePassword(activationId.ToString());

			var archivedValue = AddActivationKey(savedActivationKey);
			// Only whether a value was read back is logged, never the key itself. The result does
			// not depend on this read-back.
			var logValueResult = string.IsNullOrEmpty(archivedValue) ? "No" : "Yes";

			_logger.Information($"Archive value saved: {logValueResult}");

			return ActivationKeyRegistrationResult.ActivationKeyRegistered;
		}

		/// <summary>
		/// Gets the archived activation key from the registry.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private string GetArchivedValue() => (string) _registryKey.GetValue(ActivationKey);

		/// <summary>
		/// Writes the value and reads it back, so the caller sees what the registry now holds.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private string AddActivationKey(string key)
		{
			_registryKey.SetValue(ActivationKey, key);
			return (string) _registryKey.GetValue(ActivationKey);
		}
	}
}
