/*
 * Works out a per-machine fingerprint and a password derived from it, and caches both in static
 * fields. The fingerprint is computed on first read by concatenating the machine type name (plus
 * the Windows user for clients), the Win32_ComputerSystemProduct UUIDs and an optional ClientId
 * GUID from the registry, then hashing with SHA-512 and base32-encoding the result. The password
 * interleaves that fingerprint with the base64 master certificate and hashes it the same way.
 * MachineType must be set to a non-default value before Fingerprint returns anything.
 */
using calmeZo.Licensing.Common.Extensions;
using calmeZo.Utilities.Strings;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Management;
using System.Security.Principal;
using System.Text;

namespace calmeZo.Licensing.Common.Services
{
	/// <summary>
	/// The service that handles the information related to the current machine
	/// </summary>
	[System.ComponentModel.LicenseProvider(typeof(calmeZo.Licensing.Common.CustomObfuscateLicenseProvider))]
public class MachineInformationService
	{
		/// <summary>
		/// Null or empty means not computed yet; it stays that way while MachineType is default or
		/// WMI returns no rows, so each read retries.
		/// </summary>
		private static string _fingerprint;
		private static string _password;
		private static MachineType _machineType;

		/// <summary>
		/// Initializes the <see cref="MachineInformationService" /> class.
		/// </summary>
		static MachineInformationService()
		{
			System.ComponentModel.LicenseManager.Validate(typeof(MachineInformationService));
		}

		/// <summary>
		/// Gets or sets the type of the machine.
		/// </summary>
		/// <value>
		/// The type of the machine.
		/// </value>
		public static MachineType MachineType
		{
			get { return _machineType; }
			set
			{
				_machineType = value;
				// The type name is part of the hashed input, so clearing both caches makes the
				// next reads recompute them for the new type.
				_fingerprint = string.Empty;
				_password = string.Empty;
			}
		}

		/// <summary>
		/// Gets the unique fingerprint.
		/// </summary>
		/// <value>
		/// The unique fingerprint.
		/// </value>
		public static string Fingerprint
		{
			get
			{
				if (string.IsNullOrEmpty(_fingerprint))
				{
					CalculateFingerprint();
				}

				return _fingerprint;
			}
		}

		/// <summary>
		/// Gets the password
		/// </summary>
		/// <value>
		/// The password.
		/// </value>
		public static string Password
		{
			get
			{
				if (string.IsNullOrEmpty(_password))
				{
					_password = CalculatePassword(Fingerprint);
				}

				return _password;
			}
		}

		/// <summary>
		/// Calculates the password.
		/// </summary>
		/// <param name="machineFingerprint">The machine fingerprint.</param>
		/// <returns></returns>
		public static string CalculatePassword(string machineFingerprint)
		{
			var cert = Convert.ToBase64String(ResourcesService.GetMasterCertificate());
			var builder = new StringBuilder();
			// The certificate's base64 text must be at least as long as the fingerprint, since
			// cert[index] is read for each fingerprint character.
			for (int index = 0; index < machineFingerprint.Length; index++)
			{
				builder.Append(machineFingerprint[index]);
				builder.Append(cert[index]);
			}

			var password = builder.ToString();
			// Appends the certificate characters the loop did not consume: fingerprint "AB" and
			// cert "xyz" give "AxBy" + "z".
			password += cert.Remove(0, machineFingerprint.Length);
			var bytes = new System.Security.Cryptography.SHA512Managed().ComputeHash(Encoding.UTF8.GetBytes(password));
			return bytes.ToBase32String(false);
		}

		/// <summary>
		/// Calculates the fingerprint.
		/// </summary>
		private static void CalculateFingerprint()
		{
			if (MachineType == default(MachineType))
			{
				return;
			}

			var guid = string.Empty;
			var subKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, Environment.Is64BitOperatingSystem ? RegistryView.Registry64 : RegistryView.Registry32);
			try
			{
				// A missing key or a ClientId that is not a GUID leaves guid empty, because the
				// exception is swallowed.
				subKey = subKey.OpenSubKey(@"Software\calmeZo\Licensing");

				if (subKey != null)
				{
					var value = Guid.Parse(subKey.GetValue("ClientId").ToString());
					guid = value.ToString("D");
				}
			}
			catch (Exception)
			{
			}

			var searcher = new ManagementObjectSearcher(new SelectQuery("Win32_ComputerSystemProduct"));
			var collection = searcher.Get();
			if (collection.Count == 0)
			{
				return;
			}

			var macs = new List<string>();
			foreach (ManagementObject obj in collection)
			{
				// Parsing and reformatting with "D" gives each UUID the same hyphenated form
				// before it is joined.
				macs.Add(Guid.Parse((string)obj["UUID"]).ToString("D"));
			}

			var windowsUser = WindowsIdentity.GetCurrent().Name;

			// "g" gives the member name, such as "Client"; clients also append "-" and the user
			// name, so each Windows user gets a distinct fingerprint.
			var prefix = MachineType.ToString("g");
			if (MachineType == MachineType.Client)
			{
				prefix = prefix + "-" + windowsUser;
			}

			if (macs.Count == 1)
			{
				guid = macs[0] + guid;
			}
			else
			{
				guid = string.Join("-", macs.ToArray()) + guid;
			}

			// The hashed text is prefix, then UUIDs, then ClientId, such as "Client-user" + uuid +
			// clientId.
			guid = prefix + guid;

			guid = new System.Security.Cryptography.SHA512Managed().ComputeHash(Encoding.UTF8.GetBytes(guid)).ToBase32String(false);

			_fingerprint = guid;
		}
	}
}
