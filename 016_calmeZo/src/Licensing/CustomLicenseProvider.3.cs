/*
 * Finds and saves an encrypted license record in several places on the machine, keeping whichever
 * copy has the highest Flags value. On load, LoadStoredState checks the file beside the assembly,
 * then a letter-named folder under the user's Documents folder and on each drive that passes a
 * filter. LoadFromCommonData checks a file under the common application data folder. SaveState
 * writes the same serialized record to every one of those places and to one or two current-user
 * registry keys. Each location sits in its own try block, so a failure in one never stops the
 * others.
 */
using System;
using System.IO;
using Microsoft.Win32;
using System.ComponentModel;
using Resources;

namespace Licensing
{
	internal partial class CustomLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Merges into state rather than replacing it. A null state takes the first record read,
		/// and a later record replaces it only when its Flags is strictly greater. Because of this,
		/// the order of the sources matters only when two records have equal Flags.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void LoadStoredState(ref CustomLicenseProvider.LicenseData state, System.Type type, string suffix)
		{
			string name = DefaultSuffix;

			if(suffix != null && suffix.Length > 0)
			{
				name = suffix;
			}
			
			// The assembly location is checked for length and existence first, so
			// Path.GetDirectoryName gets a real file path.
			try
			{
				if(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString().Length > 0 && System.IO.File.Exists(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString()) == true)
				{
					CustomLicenseProvider.LicenseData data = new CustomLicenseProvider.LicenseData();
					string content = CustomLicenseProvider.TryReadAsciiFile(System.IO.Path.GetDirectoryName(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString()), name);

					if(content != null && content.Length > 0)
					{
						data.TryDecryptAndParse(content, EncryptionKey, EncryptionIv);
						
						if(state == null)
						{
							state = data;
						}
					
						if(data.Flags > state.Flags)
						{
							state = data;
						}
					}
				}
			}
			catch 
			{
			}
			
			// Derives the start letter for the folder search from the name's first byte. For
			// example, 'L' is 76, which is over 26, so 76 & 0x0F gives 12 and 12 + 0x40 gives 76.
			// The search then starts at the next letter, 'M'.
			try
			{
				int code = System.Text.UTF8Encoding.UTF8.GetBytes(name)[0];
				
				code &= 0xFF;
				
				if(code > 26)
				{
					code &= 0x0F;
				}
				
				code = code + 0x40;
				
				CustomLicenseProvider.LoadFromDriveFolder((string)System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), name, code, ref state);
				
				DriveInfo[] drives = DriveInfo.GetDrives();
				
				for(int x=0;x<drives.Length;x++)
				{
					// Each drive has its own try block, so a drive that throws while being queried
					// is skipped and the loop goes on.
					try
					{
						if(drives[x].IsReady == true && drives[x].DriveFormat == EncryptedStringTable.LookupString(656) && drives[x].DriveType.ToString().ToUpper() == EncryptedStringTable.LookupString(660))
						{
							CustomLicenseProvider.LoadFromDriveFolder((string)drives[x].Name, name, code, ref state);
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
		}

		/// <summary>
		/// Tries letters in a cycle from cd + 1. For example, cd 90 wraps to 'A'. Each letter
		/// becomes a directory search pattern, and the loop stops at the first letter that matches
		/// any directory. Only dirs[0] of that match is read, and the same Flags merge as
		/// LoadStoredState is applied.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static void LoadFromDriveFolder(string path, string app, int cd, ref LicenseData result)
		{
			try
			{
				byte letter = (byte)cd;
				
				for(int i=0;i<26;i++)
				{
					letter++;
					
					// Going past 'Z' (90) wraps back to 'A' (65), so the 26 passes visit every
					// letter once.
					if(letter > (byte)90)
					{
						letter = (byte)65;
					}
					
					string[] dirs = Directory.GetDirectories(path, ((string)System.Text.ASCIIEncoding.ASCII.GetString(new byte[] { letter })) + (string)EncryptedStringTable.LookupString(664));
					
					if(dirs != null && dirs.Length > 0)
					{
						try
						{
							CustomLicenseProvider.LicenseData candidate = new CustomLicenseProvider.LicenseData();
							string content = CustomLicenseProvider.TryReadAsciiFile(dirs[0], (string)app);
							
							if(content != null && content.Length > 0)
							{
								candidate.TryDecryptAndParse(content, EncryptionKey, EncryptionIv);
							
								if(result == null)
								{
									result = candidate;
								}
							
								if(candidate.Flags > result.Flags)
								{
									result = candidate;
								}
							}
						
							// The loop stops here whether or not the file gave any content, so
							// later letters are never tried once a directory matches.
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

		/// <summary>
		/// Loads the default record first and then, if asked, the alternate one. Because both use
		/// the Flags merge, the higher-Flags record wins whichever is found first.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void LoadAllStates(ref CustomLicenseProvider.LicenseData state, string folder, bool includeAlternate)
		{
			CustomLicenseProvider.LoadFromCommonData(ref state, folder, (string)DefaultSuffix);
			
			if(includeAlternate == true)
			{
				CustomLicenseProvider.LoadFromCommonData(ref state, folder, (string)AlternateSuffix);
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void LoadFromCommonData(ref CustomLicenseProvider.LicenseData state, string folder, string suffix)
		{
			// Only a null folder falls back to SettingKey04; an empty string is used as it is. The
			// path is built by plain concatenation, with no separator added.
			try
			{
				string subPath = CustomLicenseProvider.LicenseConstants.SettingKey04;
				
				if(folder != null)
				{
					subPath = folder;
				}
				
				if(System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + subPath + suffix) == true)
				{
					CustomLicenseProvider.LicenseData data = new CustomLicenseProvider.LicenseData();
					// The file is decoded as UTF-16 (Encoding.Unicode), which matches how
					// SaveState writes it.
					data.TryDecryptAndParse(System.Text.UTF8Encoding.Unicode.GetString(CustomLicenseProvider.ReadFileBytes(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + subPath + suffix)), EncryptionKey, EncryptionIv);
					
					if(state == null)
					{
						state = data;
					}
				
					if(data.Flags > state.Flags)
					{
						state = data;
					}
				}
			}
			catch
			{
			}
		}
		
		/// <summary>
		/// Writes the serialized state to every store that LoadStoredState and LoadFromCommonData
		/// read. The alternate registry key is written first and only if saveAlternate is set. Then
		/// come the named registry key, the file beside the assembly, the Documents and drive
		/// folders, and the common application data file. Each step is isolated by its own try
		/// block.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		internal static void SaveState(ref CustomLicenseProvider.LicenseData state, System.Type type, bool saveAlternate, string suffix)
		{
			string name = DefaultSuffix;
			
			if(suffix != null && suffix.Length > 0)
			{
				name = suffix;
			}
			
			if(saveAlternate == true)
			{
				try
				{
					string keyRoot = CustomLicenseProvider.LicenseConstants.SettingKey01;
					string keyName = (string)AlternateSuffix + (string)EncryptedStringTable.LookupString(644);
					
					// The key is opened read-only to test whether it exists, created if missing,
					// and then reopened writable before the value is set.
					RegistryKey root = Registry.CurrentUser;
					RegistryKey key = root.OpenSubKey(keyRoot + keyName, false);
					
					if(key == null)
					{
						root = Registry.CurrentUser;
						key = root.CreateSubKey(keyRoot + keyName);
					}
					
					root = Registry.CurrentUser;
					key = root.OpenSubKey(keyRoot + keyName, true);
					
					if(key != null)
					{
						string value = (string)state.EncryptSerialize(EncryptionKey, EncryptionIv);
						key.SetValue((string)EncryptedStringTable.LookupString(652), (object)value);
						key.Close();
					}
				}
				catch 
				{
				}
			}
			
			try
			{
				string keyRoot = CustomLicenseProvider.LicenseConstants.SettingKey01;
				string keyName = (string)name + (string)EncryptedStringTable.LookupString(644);
				
				RegistryKey root = Registry.CurrentUser;
				RegistryKey key = root.OpenSubKey(keyRoot + keyName, false);
				
				if(key == null)
				{
					root = Registry.CurrentUser;
					key = root.CreateSubKey(keyRoot + keyName);
				}
				
				root = Registry.CurrentUser;
				key = root.OpenSubKey(keyRoot + keyName, true);
				
				if(key != null)
				{
					string value = state.EncryptSerialize(EncryptionKey, EncryptionIv);
					key.SetValue((string)EncryptedStringTable.LookupString(652), (object)value);
					key.Close();
				}
			}
			catch
			{
			}
			
			try
			{
				if(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString().Length > 0 && System.IO.File.Exists(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString()) == true)
				{
					CustomLicenseProvider.TryWriteAsciiFile(System.IO.Path.GetDirectoryName(EncryptedStringTable.GetAssemblyLocation(type.Assembly).ToString()), name, state.EncryptSerialize(EncryptionKey, EncryptionIv));
				}
			}
			catch 
			{
			}
			
			// Uses the same start-letter derivation as LoadStoredState, so the save picks the same
			// folders the load will search.
			try
			{
				int code = System.Text.UTF8Encoding.UTF8.GetBytes((string)name)[0];
				
				code &= 0xFF;
				
				if(code > 26)
				{
					code &= 0x0F;
				}
				
				code = code + 0x40;
				
				// The record is serialized once here and the same string is passed to every drive
				// folder.
				string license = state.EncryptSerialize(EncryptionKey, EncryptionIv);
				
				CustomLicenseProvider.SaveToDriveFolder((string)System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), name, license, code);
				
				DriveInfo[] drives = DriveInfo.GetDrives();
				
				for(int x=0;x<drives.Length;x++)
				{
					try
					{
						if(drives[x].IsReady == true && drives[x].DriveFormat == EncryptedStringTable.LookupString(656) && drives[x].DriveType.ToString().ToUpper() == EncryptedStringTable.LookupString(660))
						{
							CustomLicenseProvider.SaveToDriveFolder((string)drives[x].Name, name, (string)license, code);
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
				// FileMode.Create truncates any existing file. The bytes are UTF-16, which matches
				// the decoding in LoadFromCommonData.
				FileStream fs = new FileStream(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + CustomLicenseProvider.LicenseConstants.SettingKey04 + name, FileMode.Create, FileAccess.ReadWrite);
				byte[] bytes = System.Text.UTF8Encoding.Unicode.GetBytes(state.EncryptSerialize(EncryptionKey, EncryptionIv));
				fs.Write(bytes, 0, bytes.Length);
				fs.Close();
			}
			catch
			{
			}
		}

		/// <summary>
		/// Walks the same letter cycle as LoadFromDriveFolder. Unlike the load, a write that throws
		/// does not end the loop, so the next letter that matches a directory gets a try.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static void SaveToDriveFolder(string path, string app, string lc, int cd)
		{
			try
			{
				byte letter = (byte)cd;
				
				for(int i=0;i<26;i++)
				{
					letter++;
					
					if(letter > (byte)90)
					{
						letter = (byte)65;
					}
					
					string[] dirs = Directory.GetDirectories(path, ((string)System.Text.ASCIIEncoding.ASCII.GetString(new byte[] { letter })) + (string)EncryptedStringTable.LookupString(664));
					
					if(dirs != null && dirs.Length > 0)
					{
						try
						{
							CustomLicenseProvider.TryWriteAsciiFile(dirs[0], (string)app, (string)lc);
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
