/*
 * Derives machine-bound key strings and wraps the file and WMI access they rely on. A hardware
 * identifier is taken from LicenseEdition or from the first hardware lookup that does not throw.
 * It gets a resource suffix and an optional KeyPrefix, is encrypted and Base64-encoded, and is
 * then cut down to a fixed-length grouped key. BuildLicenseKey runs the same pipeline over a
 * resource string and, when asked to refresh, first recomputes the hardware key. Each private
 * hardware getter caches its answer in a static field behind its own boolean flag, so each runs
 * its query at most once per process.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Management;
using System.Net.NetworkInformation;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using App.Resources2;

namespace Licensing2
{
	internal partial class LicenseGuard : LicenseProvider
	{
		// Placeholder key material; supply the product's own values.
		private static readonly byte[] CipherKey = new byte[32];

		private static readonly byte[] CipherVector = new byte[16];

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string EncryptToBase64(string text)
		{
			byte[] key = CipherKey;
			byte[] vector = CipherVector;
			SymmetricAlgorithm sa = EmbeddedResourceDecryptor.hc();
			sa.Mode = CipherMode.CBC;
			// The fixed key and vector are passed here explicitly, so the algorithm's own
			// generated key and IV are not used.
			ICryptoTransform encryptor = sa.CreateEncryptor(key, vector);
			MemoryStream value = new MemoryStream();
			CryptoStream cs = new CryptoStream(value, encryptor, CryptoStreamMode.Write);
			// Text is encoded as UTF-16, so each character contributes two bytes to the plaintext.
			byte[] b = Encoding.Unicode.GetBytes(text);
			cs.Write(b, 0, b.Length);
			// FlushFinalBlock pads and writes the last block; the buffer is read only after this,
			// or the tail would be missing.
			cs.FlushFinalBlock();
			byte[] result = value.ToArray();
			value.Close();
			cs.Close();
			return Convert.ToBase64String(result);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string BuildLicenseKey(bool refresh)
		{
			if (refresh)
			{
				// The result is discarded here; the call is made for its side effect of resetting
				// CurrentKey.
				ComputeHardwareKey();
			}

			string text = EmbeddedResourceDecryptor.GetString(400);
			if (refresh && KeyPrefix.Length > 0)
			{
				text = KeyPrefix + text;
			}

			text = EncryptToBase64(text);
			// The Base64 text is pure ASCII, so in UTF-16 every second byte is zero. The 16 bytes
			// read below therefore come from the first 8 Base64 characters, e.g. "QU" gives 0x51,
			// 0x00, 0x55, 0x00.
			byte[] bytes = Encoding.Unicode.GetBytes(text);
			text = "";
			// The loop needs at least 8 Base64 characters, or indexing past the array throws.
			for (int i = 0; i < 16; i++)
			{
				text += bytes[i].ToString(EmbeddedResourceDecryptor.GetString(384));
			}

			text = EmbeddedResourceDecryptor.GetString(404) + text + EmbeddedResourceDecryptor.GetString(408);
			// Each insert index counts positions in the string already lengthened by the earlier
			// inserts, so these four calls must stay in this order.
			text = text.Insert(9, EmbeddedResourceDecryptor.GetString(272));
			text = text.Insert(14, EmbeddedResourceDecryptor.GetString(272));
			text = text.Insert(19, EmbeddedResourceDecryptor.GetString(272));
			text = text.Insert(24, EmbeddedResourceDecryptor.GetString(272));
			if (refresh)
			{
				LastLicense = text;
			}

			return text;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string ComputeHardwareKey()
		{
			CurrentKey = "";
			// A stored edition of 29 or more characters replaces the hardware lookup entirely.
			if (LicenseEdition != null && LicenseEdition.Length >= 29)
			{
				CurrentKey = LicenseEdition;
			}
			else
			{
				// Falls through board, disk and drive lookups in turn; only an exception moves to
				// the next source, so an empty but successful result is kept.
				try
				{
					CurrentKey = GetBoardInfo();
				}
				catch
				{
					try
					{
						CurrentKey = GetDiskSerial();
					}
					catch
					{
						try
						{
							CurrentKey = GetDriveSerial();
						}
						catch
						{
							CurrentKey = "";
						}
					}
				}
			}

			CurrentKey += EmbeddedResourceDecryptor.GetString(412);
			if (KeyPrefix.Length > 0)
			{
				CurrentKey = KeyPrefix + CurrentKey;
			}

			// Same encrypt, take 16 bytes, wrap and insert pipeline as BuildLicenseKey, with
			// resource 412 appended and KeyPrefix applied whenever it is non-empty.
			CurrentKey = EncryptToBase64(CurrentKey);
			byte[] bytes = Encoding.Unicode.GetBytes(CurrentKey);
			CurrentKey = "";
			for (int i = 0; i < 16; i++)
			{
				CurrentKey += bytes[i].ToString(EmbeddedResourceDecryptor.GetString(384));
			}

			CurrentKey = EmbeddedResourceDecryptor.GetString(404) + CurrentKey + EmbeddedResourceDecryptor.GetString(408);
			CurrentKey = CurrentKey.Insert(9, EmbeddedResourceDecryptor.GetString(272));
			CurrentKey = CurrentKey.Insert(14, EmbeddedResourceDecryptor.GetString(272));
			CurrentKey = CurrentKey.Insert(19, EmbeddedResourceDecryptor.GetString(272));
			return CurrentKey.Insert(24, EmbeddedResourceDecryptor.GetString(272));
		}

		/// <summary>
		/// Returns the byte count from WriteFileContents, 33 when the write call reports failure,
		/// or 0 if anything throws.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static uint TrySaveFile(string prefix, string suffix, string content)
		{
			try
			{
				uint num = WriteFileContents(content, prefix, suffix);
				return num;
			}
			catch
			{
				return 0u;
			}
		}

		/// <summary>
		/// Collapses any failure, including a file that cannot be opened, into an empty string.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string TryReadFile(string prefix, string suffix)
		{
			try
			{
				return ReadFileContents(prefix, suffix);
			}
			catch
			{
				return "";
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static LicenseHolder2 LoadRsaKey(string xmlKey, int keySize)
		{
			LicenseHolder2 holder = new LicenseHolder2(keySize);
			holder.FromXmlString(xmlKey);
			return holder;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool VerifySignature(LicenseHolder2 holder, byte[] data, byte[] signature)
		{
			return holder.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static byte[] ReadFileBytes(string path)
		{
			byte[] array;
			using (System.IO.FileStream fileStream = new System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read))
			{
				int num = 0;
				long length = fileStream.Length;
				int num2 = (int)length;
				array = new byte[num2];
				// Read may return fewer bytes than requested, so the loop advances the offset
				// until the whole length, cast to int, is filled.
				while (num2 > 0)
				{
					int num3 = fileStream.Read(array, num, num2);
					num += num3;
					num2 -= num3;
				}
			}

			return array;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void WriteFileBytes(string path, byte[] data)
		{
			// FileMode.Create truncates an existing file; FileShare.Read lets other readers open
			// it meanwhile.
			using (System.IO.FileStream fileStream = new System.IO.FileStream(path, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read))
			{
				fileStream.Write(data, 0, data.Length);
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string ReadFileContents(string prefix, string suffix)
		{
			// The path is prefix, a resource separator and suffix. A handle equal to uint.MaxValue
			// is treated as an open failure and becomes the exception below.
			uint num = CreateFile(prefix + EmbeddedResourceDecryptor.GetString(416) + suffix, 2147483648u, 1u, System.IntPtr.Zero, 3u, 0u, System.IntPtr.Zero);
			if (num != uint.MaxValue)
			{
				uint num2 = GetFileSize(num, System.IntPtr.Zero);
				byte[] array = new byte[(long)((ulong)num2)];
				uint num3 = 0u;
				ReadFile(num, array, num2, ref num3, System.IntPtr.Zero);
				CloseHandle(num);
				// Bytes are decoded as ASCII, one character per byte of the file.
				return Encoding.ASCII.GetString(array, 0, array.Length);
			}

			throw new Exception(prefix);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static uint WriteFileContents(string content, string prefix, string suffix)
		{
			uint num = 0u;
			// Encoding.ASCII replaces non-ASCII characters with '?', so such content is not
			// written as given.
			byte[] bytes = Encoding.ASCII.GetBytes(content);
			uint num2 = CreateFile(prefix + EmbeddedResourceDecryptor.GetString(416) + suffix, 1073741824u, 2u, System.IntPtr.Zero, 2u, 0u, System.IntPtr.Zero);
			bool written = WriteFile(num2, bytes, (uint)bytes.Length, ref num, System.IntPtr.Zero);
			// The handle is closed before the result is checked, so it is released on both paths.
			CloseHandle(num2);
			if (!written)
			{
				return 33u;
			}
			return num;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string GetDriveSerial()
		{
			// IsTrialMode is set after the attempt whether or not it succeeded, so a failed query
			// is not retried and the previous LicenseSource is returned.
			if (!IsTrialMode)
			{
				try
				{
					string text = string.Empty;
					ManagementClass managementClass = new ManagementClass(EmbeddedResourceDecryptor.GetString(420));
					ManagementObjectCollection instances = managementClass.GetInstances();
					foreach (ManagementObject managementObject in instances)
					{
						if (text == string.Empty)
						{
							try
							{
								// A null property value throws here; the empty catch skips that
								// instance and the next one is tried.
								text = managementObject.Properties[EmbeddedResourceDecryptor.GetString(424)].Value.ToString();
								if (text.Length > 0)
								{
									break;
								}
							}
							catch
							{
							}
						}
					}

					LicenseSource = text;
				}
				catch
				{
				}

				IsTrialMode = true;
			}

			return LicenseSource;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string GetBoardInfo()
		{
			if (!IsExpired)
			{
				// The flag is raised before querying, so an exception leaves TrialMessage as it
				// was and later calls do not retry.
				IsExpired = true;
				try
				{
					ManagementObjectCollection managementObjectCollection = QueryWmiClass(EmbeddedResourceDecryptor.GetString(428));
					TrialMessage = ReadFirstProperty(managementObjectCollection, EmbeddedResourceDecryptor.GetString(432)) + ReadFirstProperty(managementObjectCollection, EmbeddedResourceDecryptor.GetString(436)) + ReadFirstProperty(managementObjectCollection, EmbeddedResourceDecryptor.GetString(440));
				}
				catch
				{
				}
			}

			return TrialMessage;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string GetAdapterMac()
		{
			if (!IsOnline)
			{
				try
				{
					string text = GetMacAddress();
					// WMI is consulted only when GetMacAddress yields an empty string.
					if (text.Length == 0)
					{
						ManagementClass managementClass = new ManagementClass(EmbeddedResourceDecryptor.GetString(444));
						ManagementObjectCollection instances = managementClass.GetInstances();
						foreach (ManagementObject managementObject in instances)
						{
							if (!(text == string.Empty))
							{
								break;
							}

							try
							{
								// An instance qualifies only if boolean property 448 is true and
								// property 452 is non-empty; its value is upper-cased and stripped
								// of the separator string.
								if (managementObject[EmbeddedResourceDecryptor.GetString(448)] != null && (bool)managementObject[EmbeddedResourceDecryptor.GetString(448)] && managementObject[EmbeddedResourceDecryptor.GetString(452)] != null && managementObject[EmbeddedResourceDecryptor.GetString(452)].ToString().Length > 0)
								{
									text = managementObject[EmbeddedResourceDecryptor.GetString(452)].ToString().ToUpper();
									text = text.Replace(EmbeddedResourceDecryptor.GetString(416), "");
								}
							}
							catch
							{
							}
						}
					}

					ExpiryMessage = text;
				}
				catch
				{
				}

				IsOnline = true;
			}

			return ExpiryMessage;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string GetEthernetMac()
		{
			if (!IsUpdated)
			{
				try
				{
					// Collects the WMI addresses whose property 460 contains resource 464, with
					// separators removed so they can match PhysicalAddress.ToString output.
					List<string> adapterMacs = new List<string>();
					ManagementObjectSearcher searcher = new ManagementObjectSearcher(EmbeddedResourceDecryptor.GetString(456));
					foreach (ManagementObject managementObject in searcher.Get())
					{
						if (managementObject[EmbeddedResourceDecryptor.GetString(460)].ToString().Contains(EmbeddedResourceDecryptor.GetString(464)))
						{
							string mac = managementObject[EmbeddedResourceDecryptor.GetString(468)].ToString().Replace(EmbeddedResourceDecryptor.GetString(416), "");
							adapterMacs.Add(mac);
						}
					}

					string bestMac = "";
					int bestIndex = int.MaxValue;
					// Among Ethernet-type IPv4 interfaces listed above, the one with the lowest
					// IPv4 interface index wins.
					foreach (NetworkInterface networkInterface in NetworkInterface.GetAllNetworkInterfaces())
					{
						if (networkInterface.NetworkInterfaceType == NetworkInterfaceType.Ethernet || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT)
						{
							if (networkInterface.Supports(NetworkInterfaceComponent.IPv4))
							{
								string physicalAddress = networkInterface.GetPhysicalAddress().ToString();
								if (adapterMacs.Contains(physicalAddress))
								{
									IPv4InterfaceProperties properties = networkInterface.GetIPProperties().GetIPv4Properties();
									if (properties != null && properties.Index < bestIndex)
									{
										bestIndex = properties.Index;
										bestMac = physicalAddress;
									}
								}
							}
						}
					}

					if (bestMac.Length > 0)
					{
						string formatted = "";
						// Splits the address into two-character pairs joined by resource 272; e.g.
						// "001A2B3C4D5E" becomes six pairs with five separators.
						for (int i = 0; i < bestMac.Length / 2; i++)
						{
							if (i > 0)
							{
								formatted += EmbeddedResourceDecryptor.GetString(272);
							}
							formatted += bestMac.Substring(i * 2, 2);
						}

						ServerUrl = formatted;
					}
					else
					{
						// With no match, or on any exception, the result falls back to
						// GetAdapterMac.
						ServerUrl = GetAdapterMac();
					}
				}
				catch
				{
					ServerUrl = GetAdapterMac();
				}

				IsUpdated = true;
			}

			return ServerUrl;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetWmiProperty(string className, string propertyName)
		{
			string result = "";
			try
			{
				ManagementClass managementClass = new ManagementClass(className);
				ManagementObjectCollection instances = managementClass.GetInstances();
				// The loop stops after the first instance whose property can be read, even if its
				// text is empty. An instance that throws, such as one with a null value, is
				// skipped.
				foreach (ManagementObject managementObject in instances)
				{
					if (result == "")
					{
						try
						{
							result = managementObject[propertyName].ToString();
							break;
						}
						catch
						{
							result = "";
						}
					}
				}
			}
			catch
			{
				// A class that cannot be opened or enumerated yields an empty string instead of an
				// exception.
				result = "";
			}

			return result;
		}
	}
}
