/*
 * Reads assembly metadata, shows messages, finds the path of the running module and builds
 * six-group key strings from hashed machine identifiers. The three Compose methods hash each
 * selected identifier and append two bytes of the hash, turned into text with a shared format
 * string, then a shared separator. An excluded part is replaced by a hash of the key built so far.
 * When a stored value of at least 29 characters is present and wanted, FormatKey copies its groups
 * instead of querying the machine. CacheLock serialises key building, and GetModulePath caches its
 * result in CurrentUser.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using App.Verification;

namespace Licensing
{
	internal partial class AppLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Selects the attribute by comparing the Type argument and returns its text.
		/// AssemblyVersionAttribute is answered from the assembly name's Version, and AssemblyName
		/// gives the simple name. An unknown type returns "". A missing attribute also returns "",
		/// because indexing [0] on the empty array throws and the catch swallows it.
		/// </summary>
		private string GetAssemblyAttribute(Assembly assembly, Type attributeType)
		{
			try
			{
				if (attributeType == typeof(AssemblyCompanyAttribute))
				{
					AssemblyCompanyAttribute company = (AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return company.Company.ToString();
				}
				if (attributeType == typeof(AssemblyCopyrightAttribute))
				{
					AssemblyCopyrightAttribute copyright = (AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return copyright.Copyright.ToString();
				}
				if (attributeType == typeof(AssemblyDescriptionAttribute))
				{
					AssemblyDescriptionAttribute description = (AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return description.Description.ToString();
				}
				if (attributeType == typeof(AssemblyProductAttribute))
				{
					AssemblyProductAttribute product = (AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return product.Product.ToString();
				}
				if (attributeType == typeof(AssemblyTitleAttribute))
				{
					AssemblyTitleAttribute title = (AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return title.Title.ToString();
				}
				if (attributeType == typeof(AssemblyTrademarkAttribute))
				{
					AssemblyTrademarkAttribute trademark = (AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return trademark.Trademark.ToString();
				}
				if (attributeType == typeof(AssemblyVersionAttribute))
				{
					Version version = assembly.GetName().Version;
					return version.ToString().Replace(ResourceStringDecoder.DecodeResourceString(392), "").Replace(ResourceStringDecoder.DecodeResourceString(396), "");
				}
				if (attributeType == typeof(AssemblyName))
				{
					return assembly.GetName().Name;
				}
			}
			catch
			{
				return "";
			}
			return "";
		}

		/// <summary>
		/// Never throws, because every step sits inside catch blocks. It first searches this
		/// assembly's types for one carrying an attribute with the given full name, and invokes a
		/// static member on it with the message. If no such type exists or the search fails, it
		/// falls back to a MessageBox, and if that fails it passes the wrapped message to Report.
		/// </summary>
		internal static void ShowMessage(string message)
		{
			try
			{
				try
				{
					Type[] types = typeof(AppLicenseProvider).Assembly.GetTypes();
					for (int i = 0; i < types.Length; i++)
					{
						foreach (object attribute in types[i].GetCustomAttributes(false))
						{
							if (attribute.GetType().FullName == "AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK")
							{
								// With a null target and BindingFlags.InvokeMethod, only a static
								// member can be called. If the member is missing or throws, the
								// empty catch below sends control on to MessageBox.
								types[i].InvokeMember(ResourceStringDecoder.DecodeResourceString(400), BindingFlags.InvokeMethod, null, null, new object[] { message });
								return;
							}
						}
					}
				}
				catch
				{
				}
				// Reached only when no matching type was found or the search above threw.
				try
				{
					MessageBox.Show(message);
				}
				catch
				{
					Report(ResourceStringDecoder.DecodeResourceString(404) + message + ResourceStringDecoder.DecodeResourceString(408));
				}
			}
			catch
			{
			}
		}

		internal static void Report(string text)
		{
		}

		/// <summary>
		/// Works out the module path once and keeps it in CurrentUser, so later calls return the
		/// cached string. Any exception returns "" without setting the cache, so the next call
		/// tries again.
		/// </summary>
		private static string GetModulePath()
		{
			try
			{
				if (CurrentUser == null)
				{
					Assembly entryAssembly = Assembly.GetEntryAssembly();
					// GetEntryAssembly is null when managed code is started from unmanaged code.
					// In that case the native GetModuleFileName is called with a null module
					// handle, which gives the executable of the current process.
					if (entryAssembly == null)
					{
						try
						{
							// A 260-character buffer is used; GetModuleFileName truncates longer
							// paths to fit it.
							StringBuilder buffer = new StringBuilder(260);
							GetModuleFileName(IntPtr.Zero, buffer, buffer.Capacity);
							CurrentUser = Path.GetFullPath(buffer.ToString());
						}
						catch
						{
							string fallbackCodeBase = Assembly.GetExecutingAssembly().EscapedCodeBase;
							Uri fallbackUri = new Uri(fallbackCodeBase);
							// Only a codebase whose scheme matches the decoded value is turned
							// into a local file path. Any other scheme is kept as full URI text.
							if (fallbackUri.Scheme == ResourceStringDecoder.DecodeResourceString(412))
							{
								CurrentUser = ToLocalPath(fallbackCodeBase);
							}
							else
							{
								CurrentUser = fallbackUri.ToString();
							}
						}
					}
					else
					{
						string codeBase = entryAssembly.EscapedCodeBase;
						Uri uri = new Uri(codeBase);
						if (uri.Scheme == ResourceStringDecoder.DecodeResourceString(412))
						{
							CurrentUser = ToLocalPath(codeBase);
						}
						else
						{
							CurrentUser = uri.ToString();
						}
					}
				}
				return CurrentUser;
			}
			catch
			{
				return "";
			}
		}

		/// <summary>
		/// Uri.LocalPath unescapes the path but leaves out any fragment, so Fragment is appended to
		/// keep text after a '#'. Throws UriFormatException for text that is not an absolute URI.
		/// </summary>
		internal static string ToLocalPath(string uriText)
		{
			Uri uri = new Uri(uriText);
			return uri.LocalPath + uri.Fragment;
		}

		/// <summary>
		/// Builds six groups in a fixed order: machine, BIOS, disk, processor, board, volume. Each
		/// enabled group hashes the UTF-16 bytes of the queried identifier and takes bytes 3 and
		/// 11. Each disabled group hashes the key built so far, so its value depends on every
		/// earlier group. The lock also covers reading CustomerName.
		/// </summary>
		internal static string ComposeKeyA(bool useBios, bool useDisk, bool useProcessor, bool useBoard, bool useMachine, bool useVolume, bool useStored)
		{
			lock (CacheLock)
			{
				// 29 is 25 + 4, the end of the last group FormatKey reads. A shorter stored value
				// would make its Substring calls throw, so it is ignored and the key is computed
				// fresh.
				if (useStored && CustomerName != null && CustomerName.Length >= 29)
				{
					return FormatKey(CustomerName, useBios, useDisk, useProcessor, useBoard, useMachine, useVolume);
				}
				string format = ResourceStringDecoder.DecodeResourceString(416);
				string separator = ResourceStringDecoder.DecodeResourceString(304);
				string key = "";
				if (useMachine)
				{
					// Hash byte indices up to 15 are read below, so ComputeHash must return at
					// least 16 bytes.
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryMachineName()));
					key = hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					// With the machine group disabled, the key starts with a fixed decoded
					// constant rather than a hash. With both machine and BIOS disabled, for
					// example, the BIOS group becomes a fixed function of that constant and is the
					// same on every machine.
					key = ResourceStringDecoder.DecodeResourceString(420);
				}
				if (useBios)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBiosSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					// Each disabled group uses its own byte pair: BIOS 6/7, disk 15/7, processor
					// 2/14, board 1/9, volume 6/8. FormatKey uses the same pairs, so the two paths
					// give matching groups.
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useDisk)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryDiskSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[15].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useProcessor)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryProcessorId()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[2].ToString(format);
					key = key + hash[14].ToString(format) + separator;
				}
				if (useBoard)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBoardId()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[1].ToString(format);
					key = key + hash[9].ToString(format) + separator;
				}
				if (useVolume)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryVolumeSerial()));
					key += hash[3].ToString(format);
					key += hash[11].ToString(format);
				}
				else
				{
					// The last group takes no trailing separator, so a key has six groups and five
					// separators.
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key += hash[8].ToString(format);
				}
				return key;
			}
		}

		/// <summary>
		/// Both labels are fixed decoded resource strings; they do not depend on any state.
		/// </summary>
		internal static string GetPrimaryLabel()
		{
			return ResourceStringDecoder.DecodeResourceString(328);
		}

		internal static string GetSecondaryLabel()
		{
			return ResourceStringDecoder.DecodeResourceString(424);
		}

		/// <summary>
		/// Uses ComposeKeyB when the secondary label equals decoded entry 428, otherwise
		/// ComposeKeyC. It always passes useStored as true, so a stored value of at least 29
		/// characters takes precedence.
		/// </summary>
		internal static string ComposeKeyForMode(bool useBios, bool useDisk, bool useProcessor, bool useBoard, bool useMachine, bool useVolume)
		{
			if (GetSecondaryLabel() == ResourceStringDecoder.DecodeResourceString(428))
			{
				return ComposeKeyB(useBios, useDisk, useProcessor, useBoard, useMachine, useVolume, true);
			}
			return ComposeKeyC(useBios, useDisk, useProcessor, useBoard, useMachine, useVolume, true);
		}

		/// <summary>
		/// Same steps and byte indices as ComposeKeyA, except that the stored value is
		/// CustomerEmail and the board group hashes QueryBoardSerial. Any change to the fallback
		/// indices here must also be made in FormatKey, or stored and computed keys will stop
		/// matching.
		/// </summary>
		internal static string ComposeKeyB(bool useBios, bool useDisk, bool useProcessor, bool useBoard, bool useMachine, bool useVolume, bool useStored)
		{
			lock (CacheLock)
			{
				if (useStored && CustomerEmail != null && CustomerEmail.Length >= 29)
				{
					return FormatKey(CustomerEmail, useBios, useDisk, useProcessor, useBoard, useMachine, useVolume);
				}
				string format = ResourceStringDecoder.DecodeResourceString(416);
				string separator = ResourceStringDecoder.DecodeResourceString(304);
				string key = "";
				if (useMachine)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryMachineName()));
					key = hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					key = ResourceStringDecoder.DecodeResourceString(420);
				}
				if (useBios)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBiosSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useDisk)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryDiskSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[15].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useProcessor)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryProcessorId()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[2].ToString(format);
					key = key + hash[14].ToString(format) + separator;
				}
				if (useBoard)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBoardSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[1].ToString(format);
					key = key + hash[9].ToString(format) + separator;
				}
				if (useVolume)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryVolumeSerial()));
					key += hash[3].ToString(format);
					key += hash[11].ToString(format);
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key += hash[8].ToString(format);
				}
				return key;
			}
		}

		/// <summary>
		/// Rebuilds a key from a stored one. Each kept group is copied from offsets 0, 5, 10, 15,
		/// 20 and 25, four characters each. The characters at 4, 9, 14, 19 and 24 are skipped and
		/// replaced by the current separator. Each dropped group is recomputed by hashing the key
		/// so far, exactly as the Compose methods do. If the kept groups equal freshly computed
		/// ones, the result equals what Compose would return for the same flags.
		/// </summary>
		internal static string FormatKey(string storedKey, bool keepBios, bool keepDisk, bool keepProcessor, bool keepBoard, bool keepMachine, bool keepVolume)
		{
			string format = ResourceStringDecoder.DecodeResourceString(416);
			string separator = ResourceStringDecoder.DecodeResourceString(304);
			string key = "";
			if (keepMachine)
			{
				key = storedKey.Substring(0, 4) + separator;
			}
			else
			{
				// Same fixed constant the Compose methods use when the machine group is disabled,
				// so later fallback hashes start from the same text.
				key = ResourceStringDecoder.DecodeResourceString(420);
			}
			if (keepBios)
			{
				key = key + storedKey.Substring(5, 4) + separator;
			}
			else
			{
				byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
				key += hash[6].ToString(format);
				key = key + hash[7].ToString(format) + separator;
			}
			if (keepDisk)
			{
				key = key + storedKey.Substring(10, 4) + separator;
			}
			else
			{
				byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
				key += hash[15].ToString(format);
				key = key + hash[7].ToString(format) + separator;
			}
			if (keepProcessor)
			{
				key = key + storedKey.Substring(15, 4) + separator;
			}
			else
			{
				byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
				key += hash[2].ToString(format);
				key = key + hash[14].ToString(format) + separator;
			}
			if (keepBoard)
			{
				key = key + storedKey.Substring(20, 4) + separator;
			}
			else
			{
				byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
				key += hash[1].ToString(format);
				key = key + hash[9].ToString(format) + separator;
			}
			if (keepVolume)
			{
				// Reads up to index 28, which is why callers require a stored length of at least
				// 29.
				key += storedKey.Substring(25, 4);
			}
			else
			{
				byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
				key += hash[6].ToString(format);
				key += hash[8].ToString(format);
			}
			return key;
		}

		/// <summary>
		/// Follows ComposeKeyA's layout with three differences. The stored value is OrderNumber.
		/// The second hardware group hashes QueryMacAddress instead of a disk serial. The board
		/// group hashes QueryBoardProduct.
		/// </summary>
		internal static string ComposeKeyC(bool useBios, bool useNetwork, bool useProcessor, bool useBoard, bool useMachine, bool useVolume, bool useStored)
		{
			lock (CacheLock)
			{
				if (useStored && OrderNumber != null && OrderNumber.Length >= 29)
				{
					// useNetwork goes into FormatKey's keepDisk slot, so the stored group at
					// offset 10 is treated as the network group.
					return FormatKey(OrderNumber, useBios, useNetwork, useProcessor, useBoard, useMachine, useVolume);
				}
				string format = ResourceStringDecoder.DecodeResourceString(416);
				string separator = ResourceStringDecoder.DecodeResourceString(304);
				string key = "";
				if (useMachine)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryMachineName()));
					key = hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					key = ResourceStringDecoder.DecodeResourceString(420);
				}
				if (useBios)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBiosSerial()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useNetwork)
				{
					// Same bytes 3 and 11 as the other enabled groups. Only the identifier source
					// differs, so a disabled network group gives the same bytes 15/7 fallback as a
					// disabled disk group.
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryMacAddress()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[15].ToString(format);
					key = key + hash[7].ToString(format) + separator;
				}
				if (useProcessor)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryProcessorId()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[2].ToString(format);
					key = key + hash[14].ToString(format) + separator;
				}
				if (useBoard)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryBoardProduct()));
					key += hash[3].ToString(format);
					key = key + hash[11].ToString(format) + separator;
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[1].ToString(format);
					key = key + hash[9].ToString(format) + separator;
				}
				// As in the other methods, the volume group ends the key without a separator.
				if (useVolume)
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(QueryVolumeSerial()));
					key += hash[3].ToString(format);
					key += hash[11].ToString(format);
				}
				else
				{
					byte[] hash = ResourceStringDecoder.ComputeHash(Encoding.Unicode.GetBytes(key));
					key += hash[6].ToString(format);
					key += hash[8].ToString(format);
				}
				return key;
			}
		}
	}
}
