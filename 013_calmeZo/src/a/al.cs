/*
 * Locates and stores license data of type an in several places: beside the assembly, in
 * letter-named folders under the user's documents folder and certain drive roots, in the
 * CurrentUser registry and under the common application data folder. The readers ql, qn and qo
 * parse each copy found with up(content, nq, nr) and keep the candidate with the larger ui. The
 * writer qp turns one license into text with uu(nq, nr) and writes that text to each location.
 * Each location sits in its own try block, so one failure does not stop the rest.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Principal;
using System.Text;
using System.Windows.Forms;
using System.Security.Cryptography;

namespace a
{
	#region am
	internal partial class al : LicenseProvider
	{
		#region Auth
		
		[MethodImplAttribute(MethodImplOptions.NoInlining)] internal static void ql(ref an license, Type assemblyType, string licenseName)
		{
			// A licenseName that is null or empty falls back to ok, so readers and qp look up the
			// same name by default.
			string name = ok;
			if (licenseName!=null&&licenseName.Length>0)
			{
				name = licenseName;
			}
			try
			{
			    // Only a path that c.ae.lg returns for the assembly and that exists as a file is
			    // used; its directory is searched for the license.
			    if (c.ae.lg((assemblyType.Assembly)).ToString().Length > 0 && File.Exists(c.ae.lg((assemblyType.Assembly)).ToString()))
				{
					an candidate = new an();
					string content = rl(Path.GetDirectoryName(c.ae.lg((assemblyType.Assembly)).ToString()), name);
					if(content!=null&&content.Length>0)
					{
					    candidate.up(content, nq, nr);
					    // The null test must come before the ui comparison, since the comparison
					    // reads license.ui.
					    if (license == null)
					    {
					        license = candidate;
					    }
					    if (candidate.ui > license.ui)
					    {
					        license = candidate;
					    }
					}
				}
			}
			catch
			{
			}
			try
			{
				// Derives the letter to start from out of the first byte of name. With name "lic",
				// the byte 108 is over 26, so 108 & 15 = 12, and 12 + 64 = 76; the search then
				// begins at 'M'. An empty name throws here, and the catch below skips all folder
				// searches.
				int startLetter = Encoding.UTF8.GetBytes(name)[0];
				startLetter &= 255;
				if (startLetter > 26)
				{
					startLetter &= 15;
				}
				startLetter += 64;
				ReadFromLetterFolders(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name, startLetter, ref license);
				DriveInfo[] drives = DriveInfo.GetDrives();
				foreach (DriveInfo drive in drives)
				{
					try
					{
						// Only ready drives whose format and type match the strings from c.ae.lc
						// are searched; a drive that throws is skipped alone.
						if (drive.IsReady && drive.DriveFormat == c.ae.lc((908)) && drive.DriveType.ToString().ToUpper() == c.ae.lc((912)))
						{
							ReadFromLetterFolders(drive.Name, name, startLetter, ref license);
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
		/// Tries up to 26 letters, at most one pattern per letter, and reads from the first match
		/// only.
		/// </summary>
		[MethodImplAttribute(MethodImplOptions.NoInlining)] private static void  ReadFromLetterFolders(string root, string name, int startLetter, ref an license)
		{
			try
			{
				byte letter = (byte)startLetter;
				for (int i = 0; i < 26; i++)
				{
					// The letter is raised before use, so the first letter tried is startLetter +
					// 1; past 'Z' (90) it wraps to 'A', so 26 steps try each letter once.
					letter++;
					if (letter > 90)
					{
						letter = (byte)'A';
					}
					string[] folders;
					an candidate;
					string content;
					folders = Directory.GetDirectories(root, Encoding.ASCII.GetString(new byte[]{letter}) + c.ae.lc((916)));
					if (folders != null && folders.Length > 0)
					{
						try
						{
							candidate = new an();
							content = rl(folders[0], name);
							if(content!=null&&content.Length>0)
							{
							    candidate.up(content, nq, nr);
							    if (license == null)
							    {
							        license = candidate;
							    }
							    if (candidate.ui > license.ui)
							    {
							        license = candidate;
							    }
							}
							// The search ends at the first folder that matches, even if its file
							// is empty or fails to parse.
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
		
		[MethodImplAttribute(MethodImplOptions.NoInlining)] internal static void qn(ref an license, string folder, bool includeSecondary)
		{
		    // ok is always read; ol is read only when includeSecondary is set.
		    qo(ref license, folder, ok);
            if(includeSecondary)
            {
            qo(ref license, folder, ol);
            }
		}
		
		[MethodImplAttribute(MethodImplOptions.NoInlining)] internal static void qo(ref an license, string folder, string name)
		{
            try
            {
                // am.sr is used unless folder is given. The parts are joined as plain strings, so
                // directory must hold its own separators.
                string directory = am.sr;
                if (folder != null)
                {
                    directory = folder;
                }
                if (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + directory + name))
                {
                    an candidate = new an();
                    // The file is read through ro and decoded as UTF-16, the encoding that qp
                    // writes.
                    candidate.up(Encoding.Unicode.GetString(ro(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + directory + name)), nq, nr);
                    if (license == null)
                    {
                        license = candidate;
                    }
                    if (candidate.ui > license.ui)
                    {
                        license = candidate;
                    }
                }
            }
            catch
            {
            }
		}

        [MethodImplAttribute(MethodImplOptions.NoInlining)] internal static void qp(ref an license, Type assemblyType, bool includeSecondary, string licenseName)
        {
			string name = ok;
			if (licenseName!=null&&licenseName.Length>0)
			{
				name = licenseName;
			}

            // When includeSecondary is set, the same data is also written under the ol key.
            if (includeSecondary)
            {
                try
                {
                    string keyRoot = am.so;
                    string keyName = ol + c.ae.lc((896));
                    Microsoft.Win32.RegistryKey hive = Microsoft.Win32.Registry.CurrentUser;
                    // A missing key is created, then opened again with write access, since the
                    // first open was read-only.
                    Microsoft.Win32.RegistryKey key = hive.OpenSubKey(keyRoot + keyName, false);
                    if (key == null)
                    {
                        hive = Microsoft.Win32.Registry.CurrentUser;
                        key = hive.CreateSubKey(keyRoot + keyName);
                    }
                    hive = Microsoft.Win32.Registry.CurrentUser;key = hive.OpenSubKey(keyRoot + keyName, true);
                    if (key != null)
                    {
                        string data = license.uu(nq, nr);
                        key.SetValue(c.ae.lc((904)), data);
                        key.Close();
                    }
                }
                catch
                {
                }
            }

            try
            {
                string keyRoot = am.so;
                string keyName = name + c.ae.lc((896));
                Microsoft.Win32.RegistryKey hive = Microsoft.Win32.Registry.CurrentUser;
                Microsoft.Win32.RegistryKey key = hive.OpenSubKey(keyRoot + keyName, false);

                if (key == null)
                {
                    hive = Microsoft.Win32.Registry.CurrentUser;
                    key = hive.CreateSubKey(keyRoot + keyName);
                }
                hive = Microsoft.Win32.Registry.CurrentUser;key = hive.OpenSubKey(keyRoot + keyName, true);

                if (key != null)
                {
                    // A null license throws here; the catch skips only this store and the next
                    // ones still run.
                    string data = license.uu(nq, nr);
                    key.SetValue(c.ae.lc((904)), data);
                    key.Close();
                }
            }
            catch
            {
            }

			try
			{
				if (c.ae.lg((assemblyType.Assembly)).ToString().Length>0&&File.Exists(c.ae.lg((assemblyType.Assembly)).ToString()))
				{
					// Writes through rk into the directory of the path c.ae.lg returns, as ql
					// reads it from.
					rk(Path.GetDirectoryName(c.ae.lg((assemblyType.Assembly)).ToString()), name, license.uu(nq, nr));
				}
			}
			catch
			{
			}

			try
			{
				// The same start-letter formula as ql, so writes land in the folders that ql
				// searches.
				int startLetter = Encoding.UTF8.GetBytes(name)[0];
				startLetter &= 255;
				if (startLetter > 26)
				{
					startLetter &= 15;
				}
				startLetter += 64;
				string data = license.uu(nq, nr);
				WriteToLetterFolders(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name, data, startLetter);
				DriveInfo[] drives = DriveInfo.GetDrives();
				foreach (DriveInfo drive in drives)
				{
					try
					{
						if (drive.IsReady && drive.DriveFormat == c.ae.lc((908)) && drive.DriveType.ToString().ToUpper() == c.ae.lc((912)))
						{
							WriteToLetterFolders(drive.Name, name, data, startLetter);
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
            {
                {
                    FileStream stream;
                    byte[] bytes;
                    try
                    {
                        // FileMode.Create replaces any older file at the path that qo reads.
                        stream = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + am.sr + name, FileMode.Create, FileAccess.ReadWrite);
                        bytes = Encoding.Unicode.GetBytes(license.uu(nq, nr));
                        stream.Write(bytes, 0, bytes.Length);
                        stream.Close();
                    }
                    catch
                    {
                    }
                }
            }
		}
		
		/// <summary>
		/// Mirrors ReadFromLetterFolders: the same letter order and pattern, but writes through rk.
		/// </summary>
		[MethodImplAttribute(MethodImplOptions.NoInlining)] private static void  WriteToLetterFolders(string root, string name, string data, int startLetter)
		{
			try
			{
				byte letter = (byte)startLetter;
				for (int i = 0; i < 26; i++)
				{
					letter++;
					if (letter > 90)
					{
						letter = (byte)'A';
					}
					string[] folders;
					folders = Directory.GetDirectories(root, Encoding.ASCII.GetString(new byte[]{letter}) + c.ae.lc((916)));
					if (folders != null && folders.Length > 0)
					{
						try
						{
							rk(folders[0], name, data);
							// Stops after the first successful write. If rk throws, the loop goes
							// on to the next letter.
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
		#endregion
	}
	#endregion  
}
