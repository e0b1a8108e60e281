/*
 * Builds machine-bound identifier strings and offers file and signature helpers. Hardware values
 * are gathered through WMI and network interface enumeration, encrypted with a static key and IV,
 * and reduced to a short code with separators. rj picks the first hardware source that does not
 * throw and formats its value; ri can wrap rj and keeps the result in ok. The sources rz, ry, sa
 * and sb each cache their value in a static field, guarded by a flag, so each queries WMI at most
 * once. The remaining helpers read or write whole files and check signatures.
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

namespace a
{
	internal partial class al : LicenseProvider
	{
		private static readonly byte[] KeyPlaceholder = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_LONG___");

		private static readonly byte[] IvPlaceholder = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16");

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string rh(string text)
		{
			// Encrypts the UTF-16 bytes of text in CBC mode with the algorithm from c.ae.ky and
			// returns Base64. The same input therefore always gives the same output.
			// FlushFinalBlock must run before ToArray, or the last block would be missing from the
			// buffer.
			SymmetricAlgorithm symmetricAlgorithm = c.ae.ky();
			symmetricAlgorithm.Mode = CipherMode.CBC;
			ICryptoTransform cryptoTransform = symmetricAlgorithm.CreateEncryptor(KeyPlaceholder, IvPlaceholder);
			MemoryStream memoryStream = new MemoryStream();
			CryptoStream cryptoStream = new CryptoStream(memoryStream, cryptoTransform, CryptoStreamMode.Write);
			byte[] input = Encoding.Unicode.GetBytes(text);
			cryptoStream.Write(input, 0, input.Length);
			cryptoStream.FlushFinalBlock();
			byte[] encrypted = memoryStream.ToArray();
			memoryStream.Close();
			cryptoStream.Close();
			return Convert.ToBase64String(encrypted);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string ri(bool useMachineId)
		{
			// rj's return value is not used here; only its side effect on ol matters.
			if (useMachineId)
			{
				rj();
			}
			string text = c.ae.lc(1004);
			if (useMachineId && ns.Length > 0)
			{
				text = ns + text;
			}
			text = rh(text);
			// Only the first 16 bytes of the UTF-16 encoding are used, which means the first 8
			// Base64 characters. Each character yields its ASCII byte followed by a zero byte, and
			// each byte is formatted with the lc(988) format string.
			byte[] bytes = Encoding.Unicode.GetBytes(text);
			text = "";
			for (int i = 0; i < 16; i++)
			{
				text += bytes[i].ToString(c.ae.lc(988));
			}
			text = c.ae.lc(1008) + text + c.ae.lc(1012);
			// Each Insert shifts the later text, so the fixed positions already count earlier
			// separators. With a one-character separator, the positions 9, 14, 19 and 24 leave
			// four characters between neighbouring separators.
			text = text.Insert(9, c.ae.lc(876));
			text = text.Insert(14, c.ae.lc(876));
			text = text.Insert(19, c.ae.lc(876));
			text = text.Insert(24, c.ae.lc(876));
			if (useMachineId)
			{
				// Only the machine-bound variant is kept in ok.
				ok = text;
			}
			return text;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string rj()
		{
			ol = "";
			// A stored ob of at least 29 characters is used as it is. Otherwise rz, sh and ry are
			// tried in turn, but a later source runs only when the earlier one throws, not when it
			// returns an empty string.
			if (ob != null && ob.Length >= 29)
			{
				ol = ob;
			}
			else
			{
				try
				{
					ol = rz();
				}
				catch
				{
					try
					{
						ol = sh();
					}
					catch
					{
						try
						{
							ol = ry();
						}
						catch
						{
							ol = "";
						}
					}
				}
			}
			// The encrypted input becomes ns + source value + suffix. The formatting below matches
			// ri's steps and must stay in step with them.
			ol += c.ae.lc(1016);
			if (ns.Length > 0)
			{
				ol = ns + ol;
			}
			ol = rh(ol);
			byte[] bytes = Encoding.Unicode.GetBytes(ol);
			ol = "";
			for (int i = 0; i < 16; i++)
			{
				ol += bytes[i].ToString(c.ae.lc(988));
			}
			ol = c.ae.lc(1008) + ol + c.ae.lc(1012);
			ol = ol.Insert(9, c.ae.lc(876));
			ol = ol.Insert(14, c.ae.lc(876));
			ol = ol.Insert(19, c.ae.lc(876));
			ol = ol.Insert(24, c.ae.lc(876));
			return ol;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static uint rk(string directory, string fileName, string content)
		{
			try
			{
				// Any exception becomes 0, the same value as a write of zero bytes. Failure codes
				// that rx returns itself are passed through unchanged.
				uint result = rx(content, directory, fileName);
				return result;
			}
			catch
			{
				return 0u;
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string rl(string directory, string fileName)
		{
			try
			{
				// Returns "" on any exception, including the one rw throws when the open fails.
				return rw(directory, fileName);
			}
			catch
			{
				return "";
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL rm(string xml, int keySize)
		{
			// Creates the provider with the given key size, then loads its state from xml, which
			// must come after construction.
			GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL provider = new GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(keySize);
			provider.FromXmlString(xml);
			return provider;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static bool rn(GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL provider, byte[] data, byte[] signature)
		{
			return provider.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static byte[] ro(string path)
		{
			byte[] buffer;
			using (FileStream fileStream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
			{
				int offset = 0;
				int remaining = (int)fileStream.Length;
				buffer = new byte[remaining];
				// Read may return fewer bytes than requested, so the loop continues until the
				// whole length has been read. The size is cast to int, so the file must fit in an
				// int-sized buffer.
				while (remaining > 0)
				{
					int read = fileStream.Read(buffer, offset, remaining);
					offset += read;
					remaining -= read;
				}
			}
			return buffer;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void rp(string e, byte[] @as)
		{
			// FileMode.Create truncates an existing file, so the result holds exactly the given
			// bytes.
			using (FileStream fileStream = new FileStream(e, FileMode.Create, FileAccess.Write, FileShare.Read))
			{
				fileStream.Write(@as, 0, @as.Length);
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string rw(string directory, string fileName)
		{
			uint handle = rs(directory + c.ae.lc(1020) + fileName, 2147483648u, 1u, IntPtr.Zero, 3u, 0u, IntPtr.Zero);
			// A handle of uint.MaxValue is taken as a failed open, and the directory becomes the
			// exception message. The bytes are decoded as ASCII, so any byte above 127 turns into
			// '?'.
			if (handle != uint.MaxValue)
			{
				uint size = rq(handle, IntPtr.Zero);
				byte[] buffer = new byte[(long)size];
				uint bytesRead = 0u;
				rr(handle, buffer, size, ref bytesRead, IntPtr.Zero);
				rv(handle);
				return Encoding.ASCII.GetString(buffer, 0, buffer.Length);
			}
			throw new Exception(directory);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static uint rx(string content, string directory, string fileName)
		{
			uint bytesWritten = 0u;
			byte[] bytes = Encoding.ASCII.GetBytes(content);
			// The content is ASCII-encoded, so non-ASCII characters are written as '?'. The handle
			// is released before the result is checked, so it is freed on both paths.
			uint handle = rs(directory + c.ae.lc(1020) + fileName, 1073741824u, 2u, IntPtr.Zero, 2u, 0u, IntPtr.Zero);
			bool success = ru(handle, bytes, (uint)bytes.Length, ref bytesWritten, IntPtr.Zero);
			rv(handle);
			if (!success)
			{
				return 33u;
			}
			return bytesWritten;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string ry()
		{
			// Runs the WMI lookup only once, because oo is set even when the lookup throws. The
			// first instance with a non-empty property value wins. Exceptions from single items,
			// such as a null Value, are skipped and the loop moves on to the next instance.
			if (!oo)
			{
				try
				{
					string text = string.Empty;
					ManagementClass managementClass = new ManagementClass(c.ae.lc(1024));
					ManagementObjectCollection instances = managementClass.GetInstances();
					foreach (ManagementObject item in instances)
					{
						if (text == string.Empty)
						{
							try
							{
								text = item.Properties[c.ae.lc(1028)].Value.ToString();
								if (text.Length == 0)
								{
									text = string.Empty;
								}
								else
								{
									break;
								}
							}
							catch
							{
							}
						}
					}
					om = text;
				}
				catch
				{
				}
				oo = true;
			}
			if (om == string.Empty)
			{
				om = "";
			}
			return om;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string rz()
		{
			if (!oq)
			{
				// oq is set before the query, so a failing query is never retried. The result
				// joins three properties of the first instance, and each missing property adds "".
				oq = true;
				try
				{
					ManagementObjectCollection processorInfo = se(c.ae.lc(1032));
					op = sd(processorInfo, c.ae.lc(1036)) + sd(processorInfo, c.ae.lc(1040)) + sd(processorInfo, c.ae.lc(1044));
				}
				catch
				{
				}
				if (op == string.Empty)
				{
					op = "";
				}
			}
			return op;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string sa()
		{
			if (!ot)
			{
				try
				{
					// sl is preferred. The WMI fallback takes the first instance whose lc(1052)
					// flag is true and whose lc(1056) value is non-empty, uppercases it and
					// removes occurrences of lc(1020).
					string text = sl();
					if (text.Length == 0)
					{
						text = string.Empty;
						ManagementClass managementClass = new ManagementClass(c.ae.lc(1048));
						ManagementObjectCollection instances = managementClass.GetInstances();
						foreach (ManagementObject item in instances)
						{
							if (!(text == string.Empty))
							{
								break;
							}
							try
							{
								if (item[c.ae.lc(1052)] != null && (bool)item[c.ae.lc(1052)] && item[c.ae.lc(1056)] != null && item[c.ae.lc(1056)].ToString().Length > 0)
								{
									text = item[c.ae.lc(1056)].ToString().ToUpper();
									text = text.Replace(c.ae.lc(1020), "");
								}
							}
							catch
							{
							}
						}
					}
					os = text;
				}
				catch
				{
				}
				ot = true;
			}
			if (os == string.Empty)
			{
				os = "";
			}
			return os;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string sb()
		{
			if (!ov)
			{
				try
				{
					List<string> list = new List<string>();
					ManagementObjectSearcher managementObjectSearcher = new ManagementObjectSearcher(c.ae.lc(1060));
					string text;
					foreach (ManagementObject item in managementObjectSearcher.Get())
					{
						// Keeps the lc(1072) values of entries whose lc(1064) contains lc(1068),
						// with lc(1020) removed, so they can be compared as strings with
						// PhysicalAddress.ToString output.
						if (item[c.ae.lc(1064)].ToString().Contains(c.ae.lc(1068)))
						{
							text = item[c.ae.lc(1072)].ToString().Replace(c.ae.lc(1020), "");
							list.Add(text);
						}
					}
					string text2 = "";
					int lowestIndex = int.MaxValue;
					foreach (NetworkInterface networkInterface in NetworkInterface.GetAllNetworkInterfaces())
					{
						// Among interfaces of the Ethernet types that support IPv4 and whose
						// address is in the list, the one with the lowest IPv4 index is chosen.
						if (networkInterface.NetworkInterfaceType == NetworkInterfaceType.Ethernet || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetFx || networkInterface.NetworkInterfaceType == NetworkInterfaceType.FastEthernetT)
						{
							if (networkInterface.Supports(NetworkInterfaceComponent.IPv4))
							{
								string address = networkInterface.GetPhysicalAddress().ToString();
								if (list.Contains(address))
								{
									IPv4InterfaceProperties properties = networkInterface.GetIPProperties().GetIPv4Properties();
									if (properties != null && properties.Index < lowestIndex)
									{
										lowestIndex = properties.Index;
										text2 = address;
									}
								}
							}
						}
					}
					if (text2.Length > 0)
					{
						string text3 = "";
						// Regroups the address into two-character pairs joined by lc(876). For
						// example, "001122334455" becomes six pairs, from "00" to "55"; an odd
						// trailing character is dropped.
						for (int j = 0; j < text2.Length / 2; j++)
						{
							if (j > 0)
							{
								text3 += c.ae.lc(876);
							}
							text3 += text2.Substring(j * 2, 2);
						}
						ou = text3;
					}
					else
					{
						// Falls back to sa when no interface matches or when the lookup throws.
						ou = sa();
					}
				}
				catch
				{
					ou = sa();
				}
				ov = true;
				if (ou == string.Empty)
				{
					ou = "";
				}
			}
			return ou;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string sc(string className, string propertyName)
		{
			string text = "";
			try
			{
				ManagementClass managementClass = new ManagementClass(className);
				ManagementObjectCollection instances = managementClass.GetInstances();
				// Returns the property of the first instance that reads without error; instances
				// that throw are skipped. It queries afresh on every call, with no caching.
				foreach (ManagementObject item in instances)
				{
					if (text == "")
					{
						try
						{
							text = item[propertyName].ToString();
							break;
						}
						catch
						{
							text = "";
						}
					}
				}
			}
			catch
			{
				text = "";
			}
			return text;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string sd(ManagementObjectCollection collection, string propertyName)
		{
			string text = "";
			try
			{
				// Works like sc but over a collection the caller already has, so rz can query once
				// and read several properties. Each call iterates the collection again.
				foreach (ManagementObject item in collection)
				{
					if (text == "")
					{
						try
						{
							text = item[propertyName].ToString();
							break;
						}
						catch
						{
							text = "";
						}
					}
				}
			}
			catch
			{
				text = "";
			}
			return text;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static ManagementObjectCollection se(string className)
		{
			ManagementClass managementClass = new ManagementClass(className);
			ManagementObjectCollection instances = managementClass.GetInstances();
			return instances;
		}
	}
}
