/*
 * Saves a serialized license record in several places and reads it back. When reading, it keeps
 * the copy with the highest Revision. LoadLicense reads files under the common application data
 * folder named by MachineId and, optionally, by ComputerName. SaveLicense encrypts the record with
 * KeyBytes and IvBytes, then writes it to current-user registry keys, beside the owning assembly,
 * into letter-prefixed subfolders of the Personal folder and of matching drives, and to the common
 * application data file. Each location catches its own exceptions, so one failure does not stop
 * the rest. SearchDrivesForLicense and WriteLicenseToFolders step through letters in the same way.
 */
using System.ComponentModel;
using System;
using System.IO;
using System.Text;
using System.Runtime.CompilerServices;
using App.Verification;
using Microsoft.Win32;

namespace Licensing
{
	internal partial class AppLicenseProvider : LicenseProvider
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void SearchDrivesForLicense(string rootPath, string fileName, int startLetter, ref LicenseData2 license)
		{
			try
			{
				// The letter is incremented before use and wraps from 'Z' (90) back to 'A' (65).
				// For a start of 64 to 90, the 26 passes try each letter once. For example, a
				// start of 80 tries 81 to 90, then 65 to 80.
				byte b = (byte)startLetter;
				for (int i = 0; i < 26; i++)
				{
					b += 1;
					if (b > 90)
					{
						b = 65;
					}
					// Only the first directory matching the letter plus the decoded suffix is
					// read.
					string[] directories = Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new byte[] { b }) + ResourceStringDecoder.DecodeResourceString(344));
					if (directories != null && directories.Length > 0)
					{
						try
						{
							LicenseData2 candidate = new LicenseData2();
							string str = ReadFileSafe(directories[0], fileName);
							if ((str != null ? str.Length : 0) > 0)
							{
								candidate.Deserialize(str, KeyBytes, IvBytes);
								// A null license takes the candidate. After that, only a strictly
								// higher Revision replaces it, so on a tie the earlier copy stays.
								if (license == null)
								{
									license = candidate;
								}
								if (candidate.Revision > license.Revision)
								{
									license = candidate;
								}
							}
							// The search ends at the first letter that has a matching directory,
							// even if its file is empty or fails to deserialize.
							break;
						}
						catch
						{
							break;
						}
					}
				}
			}
			catch
			{
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadLicense(ref LicenseData2 license, string folder, bool includeComputerName)
		{
			// Each call keeps whichever copy has the higher Revision. The order only decides ties,
			// where the MachineId copy wins.
			LoadLicenseFile(ref license, folder, MachineId);
			if (includeComputerName)
			{
				LoadLicenseFile(ref license, folder, ComputerName);
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void LoadLicenseFile(ref LicenseData2 license, string folder, string fileName)
		{
			try
			{
				// The path is built by plain concatenation, so DataFolder or folder must supply
				// the separators around the file name.
				string dataFolder = LicenseSettings.DataFolder;
				if (folder != null)
				{
					dataFolder = folder;
				}
				if (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + dataFolder + fileName))
				{
					LicenseData2 loaded = new LicenseData2();
					// The file is decoded as UTF-16, matching the Encoding.Unicode bytes written
					// at the end of SaveLicense.
					string unicode = Encoding.Unicode.GetString(ReadAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + dataFolder + fileName));
					loaded.Deserialize(unicode, KeyBytes, IvBytes);
					if (license == null)
					{
						license = loaded;
					}
					if (loaded.Revision > license.Revision)
					{
						license = loaded;
					}
				}
			}
			catch
			{
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void SaveLicense(ref LicenseData2 license, Type ownerType, bool includeComputerName, string fileNameOverride)
		{
			string fileName = MachineId;
			if (fileNameOverride != null && fileNameOverride.Length > 0)
			{
				fileName = fileNameOverride;
			}
			if (includeComputerName)
			{
				try
				{
					string registryPath = LicenseSettings.RegistryPath;
					// The key is opened read-only, created if it is missing, then reopened
					// writable before the value is set.
					string subKeyName = string.Concat(ComputerName, ResourceStringDecoder.DecodeResourceString(324));
					RegistryKey currentUser = Registry.CurrentUser;
					RegistryKey registryKey = currentUser.OpenSubKey(String.Concat(registryPath, subKeyName), false);
					if (registryKey == null)
					{
						currentUser = Registry.CurrentUser;
						registryKey = currentUser.CreateSubKey(String.Concat(registryPath, subKeyName));
					}
					currentUser = Registry.CurrentUser;
					registryKey = currentUser.OpenSubKey(String.Concat(registryPath, subKeyName), true);
					if (registryKey != null)
					{
						registryKey.SetValue(ResourceStringDecoder.DecodeResourceString(332), license.Serialize(KeyBytes, IvBytes));
						registryKey.Close();
					}
				}
				catch
				{
				}
			}
			try
			{
				string str1 = LicenseSettings.RegistryPath;
				string str2 = String.Concat(fileName, ResourceStringDecoder.DecodeResourceString(324));
				RegistryKey registryKey1 = Registry.CurrentUser;
				RegistryKey registryKey2 = registryKey1.OpenSubKey(String.Concat(str1, str2), false);
				if (registryKey2 == null)
				{
					registryKey1 = Registry.CurrentUser;
					registryKey2 = registryKey1.CreateSubKey(String.Concat(str1, str2));
				}
				registryKey1 = Registry.CurrentUser;
				registryKey2 = registryKey1.OpenSubKey(String.Concat(str1, str2), true);
				if (registryKey2 != null)
				{
					registryKey2.SetValue(ResourceStringDecoder.DecodeResourceString(332), license.Serialize(KeyBytes, IvBytes));
					registryKey2.Close();
				}
			}
			catch
			{
			}
			try
			{
				// The assembly folder is used only when the location resolves to an existing file.
				if ((ResourceStringDecoder.GetAssemblyLocation(ownerType.Assembly).ToString().Length > 0) && File.Exists(ResourceStringDecoder.GetAssemblyLocation(ownerType.Assembly).ToString()))
				{
					WriteFileSafe(Path.GetDirectoryName(ResourceStringDecoder.GetAssemblyLocation(ownerType.Assembly).ToString()), fileName, license.Serialize(KeyBytes, IvBytes));
				}
			}
			catch
			{
			}
			try
			{
				// The start letter comes from the file name's first UTF-8 byte. Values above 26
				// keep their low four bits, then 64 is added. For example, 'A' (65) gives 1, then
				// 65, so the walk starts at 'B'. An empty name throws here and skips the Personal
				// and drive writes.
				int num = Encoding.UTF8.GetBytes(fileName)[0];
				num = num & 255;
				if (num > 26)
				{
					num = num & 15;
				}
				num = num + 64;
				string str3 = license.Serialize(KeyBytes, IvBytes);
				WriteLicenseToFolders(Environment.GetFolderPath(Environment.SpecialFolder.Personal), fileName, str3, num);
				DriveInfo[] drives = DriveInfo.GetDrives();
				for (int i = 0; i < drives.Length; i++)
				{
					try
					{
						DriveInfo driveInfo = drives[i];
						// A drive is used only if it is ready and both its format and its
						// upper-cased type string equal the decoded values.
						if ((driveInfo.IsReady) && driveInfo.DriveFormat == ResourceStringDecoder.DecodeResourceString(336) && driveInfo.DriveType.ToString().ToUpper() == ResourceStringDecoder.DecodeResourceString(340))
						{
							WriteLicenseToFolders(driveInfo.Name, fileName, str3, num);
						}
					}
					catch
					{
					}
				}
			}
			catch
			{
			}
			try
			{
				// FileMode.Create truncates any existing file, so the last save replaces the
				// earlier contents.
				FileStream fileStream = new FileStream(String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), LicenseSettings.DataFolder, fileName), FileMode.Create, FileAccess.ReadWrite);
				byte[] bytes = Encoding.Unicode.GetBytes(license.Serialize(KeyBytes, IvBytes));
				fileStream.Write(bytes, 0, bytes.Length);
				fileStream.Close();
			}
			catch
			{
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void WriteLicenseToFolders(string rootPath, string fileName, string content, int startLetter)
		{
			try
			{
				// Unlike the search, a write that fails moves on to the next letter. The loop
				// stops only after a successful write.
				byte b = (byte)startLetter;
				for (int i = 0; i < 26; i++)
				{
					b += 1;
					if (b > 90)
					{
						b = 65;
					}
					string[] directories = Directory.GetDirectories(rootPath, Encoding.ASCII.GetString(new byte[] { b }) + ResourceStringDecoder.DecodeResourceString(344));
					if (directories != null && directories.Length > 0)
					{
						try
						{
							WriteFileSafe(directories[0], fileName, content);
							break;
						}
						catch
						{
						}
					}
				}
			}
			catch
			{
			}
		}
	}
}
