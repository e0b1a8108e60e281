/*
 * Collects identifying data for a license provider: assembly metadata, the entry program's path,
 * user messages and machine-identifier strings. GetMachineId picks a builder by a mode string.
 * Each builder holds a lock on al.ne and either reformats a stored identifier of at least 29
 * characters through FormatStoredMachineId or assembles six segments from the al source methods
 * passed through c.ae.kz. Segments are added in a fixed order (part5, then part1 to part4, then
 * part6), and a disabled segment is derived from the text built so far, so that order must be
 * kept. Errors in the metadata, path and message helpers are swallowed and give an empty string or
 * a fallback.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace a
{
	internal partial class al : LicenseProvider
	{
		/// <summary>
		/// Maps a selector type to one piece of assembly metadata; Version and AssemblyName act
		/// only as selectors for the version string and the simple name. A missing attribute makes
		/// the [0] index throw, which the catch turns into "", and an unlisted type also returns
		/// "".
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private string GetAssemblyAttributeValue(Assembly assembly, Type attributeType)
		{
			try
			{
				if (attributeType == typeof(AssemblyCompanyAttribute))
				{
					// Passing false means inherited attributes are not searched, and only the
					// first matching attribute is read.
					AssemblyCompanyAttribute assemblyCompanyAttribute = (AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyCompanyAttribute.Company.ToString();
				}
				if (attributeType == typeof(AssemblyCopyrightAttribute))
				{
					AssemblyCopyrightAttribute assemblyCopyrightAttribute = (AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyCopyrightAttribute.Copyright.ToString();
				}
				if (attributeType == typeof(AssemblyDescriptionAttribute))
				{
					AssemblyDescriptionAttribute assemblyDescriptionAttribute = (AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyDescriptionAttribute.Description.ToString();
				}
				if (attributeType == typeof(AssemblyProductAttribute))
				{
					AssemblyProductAttribute assemblyProductAttribute = (AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyProductAttribute.Product.ToString();
				}
				if (attributeType == typeof(AssemblyTitleAttribute))
				{
					AssemblyTitleAttribute assemblyTitleAttribute = (AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyTitleAttribute.Title.ToString();
				}
				if (attributeType == typeof(AssemblyTrademarkAttribute))
				{
					AssemblyTrademarkAttribute assemblyTrademarkAttribute = (AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
					return assemblyTrademarkAttribute.Trademark.ToString();
				}
				if (attributeType == typeof(Version))
				{
					Version version = assembly.GetName().Version;
					return version.ToString().Replace("", "").Replace("", "");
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
		/// Tries three outlets in turn: a handler type in this assembly, then a message box, then
		/// WriteLog. The outer catch means a call never throws.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void ShowMessage(string message)
		{
			try
			{
				try
				{
					// Scans every type in al's assembly and every attribute on it; the first type
					// that carries an attribute with the given full name receives the message.
					Type[] types = typeof(al).Assembly.GetTypes();
					for (int i = 0; i < types.Length; i++)
					{
						object[] customAttributes = types[i].GetCustomAttributes(false);
						for (int j = 0; j < customAttributes.Length; j++)
						{
							if (customAttributes[j].GetType().FullName == "AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK")
							{
								// Invokes a static method of that name (null target) with the
								// message as its only argument, then returns so the message box is
								// skipped. If the scan or the call throws, the empty catch lets
								// the message-box path run.
								types[i].InvokeMember("AGJJIGDOAFGKMEMHDKABEDBGPMFLGGHIIKLJ", BindingFlags.InvokeMethod, null, null, new object[]
								{
									message
								});
								return;
							}
						}
					}
				}
				catch
				{
				}
				try
				{
					// MessageBox.Show can throw where no UI is available; the text then goes to
					// WriteLog with a "MessageBox: " prefix.
					MessageBox.Show(message);
				}
				catch
				{
					al.WriteLog("MessageBox: " + message);
				}
			}
			catch
			{
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static void WriteLog(string message)
		{
		}

		/// <summary>
		/// Computes the entry program's path once and keeps it in al.oj, so later calls return the
		/// kept value. An exception before the assignment leaves al.oj null, so this call returns
		/// "" and the next call tries again.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static string GetEntryAssemblyPath()
		{
			try
			{
				bool flag = al.oj == null;
				if (flag)
				{
					Assembly entryAssembly = Assembly.GetEntryAssembly();
					bool flag2 = entryAssembly == null;
					bool flag3 = flag2;
					// With no managed entry assembly, al.qw is asked to fill a 260-character
					// buffer, with IntPtr.Zero as its first argument, and the result is normalised
					// by Path.GetFullPath.
					if (flag3)
					{
						try
						{
							StringBuilder stringBuilder = new StringBuilder(260);
							al.qw(IntPtr.Zero, stringBuilder, stringBuilder.Capacity);
							al.oj = Path.GetFullPath(stringBuilder.ToString());
						}
						catch
						{
							string escapedCodeBase = entryAssembly.EscapedCodeBase;
							Uri uri = new Uri(escapedCodeBase);
							bool flag4 = uri.Scheme == "file";
							bool flag5 = flag4;
							if (flag5)
							{
								al.oj = al.GetLocalPath(escapedCodeBase);
							}
							else
							{
								al.oj = uri.ToString();
							}
						}
					}
					else
					{
						// EscapedCodeBase is a URI: a file URI becomes a local path, and any other
						// scheme is kept as the whole URI string.
						string escapedCodeBase2 = entryAssembly.EscapedCodeBase;
						Uri uri2 = new Uri(escapedCodeBase2);
						bool flag6 = uri2.Scheme == "file";
						bool flag7 = flag6;
						if (flag7)
						{
							al.oj = al.GetLocalPath(escapedCodeBase2);
						}
						else
						{
							al.oj = uri2.ToString();
						}
					}
				}
				return al.oj;
			}
			catch
			{
				return "";
			}
		}

		/// <summary>
		/// Uri.LocalPath ends before any fragment, so Fragment is appended to keep whatever part of
		/// the path the parser read as a fragment.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetLocalPath(string codeBase)
		{
			Uri uri = new Uri(codeBase);
			return uri.LocalPath + uri.Fragment;
		}

		/// <summary>
		/// Builds a machine identifier from six optional segments while holding the lock on al.ne.
		/// This variant reads its stored value from al.ny and takes part4 from al.sj.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetMachineIdLegacy(bool part1, bool part2, bool part3, bool part4, bool part5, bool part6, bool useStored)
		{
			object obj = al.ne;
			string result;
			bool flag = false;
			try
			{
				// Monitor.Enter sets the flag only once the lock is held, so finally releases only
				// a lock that was taken. obj is read once, so the same object is entered and
				// exited.
				Monitor.Enter(obj, ref flag);
				// 29 is the shortest string FormatStoredMachineId can read, since its last segment
				// comes from positions 25 to 28.
				bool flag2 = useStored && al.ny != null && al.ny.Length >= 29;
				if (flag2)
				{
					result = al.FormatStoredMachineId(al.ny, part1, part2, part3, part4, part5, part6);
				}
				else
				{
					string text = "";
					bool flag3 = part5;
					if (flag3)
					{
						// Enabled segment: the source string is encoded as UTF-16 and passed to
						// c.ae.kz, and bytes 3 and 11 of the result are each formatted with the
						// same format string. "004" follows every segment except the last.
						byte[] bytes = c.ae.kz(Encoding.Unicode.GetBytes(al.sf()));
						text = bytes[3].ToString(":@BPJNE");
						text = text + bytes[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						// With part5 off, the text starts from a fixed literal instead.
						text = ":@BPJNELC";
					}
					bool flag4 = part1;
					if (flag4)
					{
						byte[] bytes2 = c.ae.kz(Encoding.Unicode.GetBytes(al.ry()));
						text += bytes2[3].ToString(":@BPJNE");
						text = text + bytes2[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						// Disabled segment: the bytes of the text built so far go to c.ae.kz, and
						// other byte positions are used (here 6 and 7). Each such segment
						// therefore depends on every earlier segment and on their order. Indexes
						// reach 15, so c.ae.kz must return at least 16 bytes.
						byte[] bytes3 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes3[6].ToString(":@BPJNE");
						text = text + bytes3[7].ToString(":@BPJNE") + "004";
					}
					bool flag6 = part2;
					if (flag6)
					{
						byte[] bytes4 = c.ae.kz(Encoding.Unicode.GetBytes(al.sa()));
						text += bytes4[3].ToString(":@BPJNE");
						text = text + bytes4[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes5 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes5[15].ToString(":@BPJNE");
						text = text + bytes5[7].ToString(":@BPJNE") + "004";
					}
					bool flag7 = part3;
					if (flag7)
					{
						byte[] bytes6 = c.ae.kz(Encoding.Unicode.GetBytes(al.rz()));
						text += bytes6[3].ToString(":@BPJNE");
						text = text + bytes6[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes7 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes7[2].ToString(":@BPJNE");
						text = text + bytes7[14].ToString(":@BPJNE") + "004";
					}
					bool flag8 = part4;
					if (flag8)
					{
						byte[] bytes8 = c.ae.kz(Encoding.Unicode.GetBytes(al.sj()));
						text += bytes8[3].ToString(":@BPJNE");
						text = text + bytes8[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes9 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes9[1].ToString(":@BPJNE");
						text = text + bytes9[9].ToString(":@BPJNE") + "004";
					}
					// The part6 segment ends the string and gets no trailing "004".
					bool flag9 = part6;
					if (flag9)
					{
						byte[] bytes10 = c.ae.kz(Encoding.Unicode.GetBytes(al.sg()));
						text += bytes10[3].ToString(":@BPJNE");
						text += bytes10[11].ToString(":@BPJNE");
					}
					else
					{
						byte[] bytes11 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes11[6].ToString(":@BPJNE");
						text += bytes11[8].ToString(":@BPJNE");
					}
					result = text;
				}
			}
			finally
			{
				bool flag10 = flag;
				if (flag10)
				{
					Monitor.Exit(obj);
				}
			}
			return result;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetDefaultCode()
		{
			return "0";
		}

		/// <summary>
		/// This constant sets GetMachineId's branch; only "8" would select GetMachineIdAlternate.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetMachineIdMode()
		{
			return "2";
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetMachineId(bool part1, bool part2, bool part3, bool part4, bool part5, bool part6)
		{
			// With the mode at "2", the comparison with "8" fails and GetMachineIdDefault runs.
			// Both branches pass useStored as true.
			bool flag = al.GetMachineIdMode() == "8";
			bool flag2 = flag;
			string result;
			if (flag2)
			{
				result = al.GetMachineIdAlternate(part1, part2, part3, part4, part5, part6, true);
			}
			else
			{
				result = al.GetMachineIdDefault(part1, part2, part3, part4, part5, part6, true);
			}
			return result;
		}

		/// <summary>
		/// Uses the same segment scheme and locking as GetMachineIdLegacy, but reads its stored
		/// value from al.nz and takes part4 from al.sh.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetMachineIdAlternate(bool part1, bool part2, bool part3, bool part4, bool part5, bool part6, bool useStored)
		{
			object obj = al.ne;
			string result;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				bool flag2 = useStored && al.nz != null && al.nz.Length >= 29;
				if (flag2)
				{
					result = al.FormatStoredMachineId(al.nz, part1, part2, part3, part4, part5, part6);
				}
				else
				{
					string text = "";
					bool flag3 = part5;
					if (flag3)
					{
						byte[] bytes = c.ae.kz(Encoding.Unicode.GetBytes(al.sf()));
						text = bytes[3].ToString(":@BPJNE");
						text = text + bytes[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						text = ":@BPJNELC";
					}
					bool flag4 = part1;
					if (flag4)
					{
						byte[] bytes2 = c.ae.kz(Encoding.Unicode.GetBytes(al.ry()));
						text += bytes2[3].ToString(":@BPJNE");
						text = text + bytes2[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes3 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes3[6].ToString(":@BPJNE");
						text = text + bytes3[7].ToString(":@BPJNE") + "004";
					}
					bool flag5 = part2;
					if (flag5)
					{
						byte[] bytes4 = c.ae.kz(Encoding.Unicode.GetBytes(al.sa()));
						text += bytes4[3].ToString(":@BPJNE");
						text = text + bytes4[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes5 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes5[15].ToString(":@BPJNE");
						text = text + bytes5[7].ToString(":@BPJNE") + "004";
					}
					bool flag6 = part3;
					if (flag6)
					{
						byte[] bytes6 = c.ae.kz(Encoding.Unicode.GetBytes(al.rz()));
						text += bytes6[3].ToString(":@BPJNE");
						text = text + bytes6[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes7 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes7[2].ToString(":@BPJNE");
						text = text + bytes7[14].ToString(":@BPJNE") + "004";
					}
					bool flag7 = part4;
					if (flag7)
					{
						byte[] bytes8 = c.ae.kz(Encoding.Unicode.GetBytes(al.sh()));
						text += bytes8[3].ToString(":@BPJNE");
						text = text + bytes8[11].ToString(":@BPJNE") + "004";
					}
					else
					{
						byte[] bytes9 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes9[1].ToString(":@BPJNE");
						text = text + bytes9[9].ToString(":@BPJNE") + "004";
					}
					bool flag8 = part6;
					if (flag8)
					{
						byte[] bytes10 = c.ae.kz(Encoding.Unicode.GetBytes(al.sg()));
						text += bytes10[3].ToString(":@BPJNE");
						text += bytes10[11].ToString(":@BPJNE");
					}
					else
					{
						byte[] bytes11 = c.ae.kz(Encoding.Unicode.GetBytes(text));
						text += bytes11[6].ToString(":@BPJNE");
						text += bytes11[8].ToString(":@BPJNE");
					}
					result = text;
				}
			}
			finally
			{
				bool flag9 = flag;
				if (flag9)
				{
					Monitor.Exit(obj);
				}
			}
			return result;
		}

		/// <summary>
		/// Rebuilds an identifier from a stored string. Each enabled segment copies four characters
		/// at offsets 0, 5, 10, 15, 20 and 25 (for part5, part1 to part4, then part6), skipping
		/// positions 4, 9, 14, 19 and 24. Disabled segments are derived from the text so far,
		/// exactly as in the live builders, so the layout matches. Example:
		/// "AAAA.BBBB.CCCC.DDDD.EEEE.FFFF" with every flag on gives
		/// "AAAA004BBBB004CCCC004DDDD004EEEE004FFFF".
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string FormatStoredMachineId(string storedId, bool part1, bool part2, bool part3, bool part4, bool part5, bool part6)
		{
			// Callers check for at least 29 characters before calling; a shorter string would make
			// Substring throw ArgumentOutOfRangeException.
			string text = "";
			bool flag = part5;
			if (flag)
			{
				text = storedId.Substring(0, 4) + "004";
			}
			else
			{
				text = ":@BPJNELC";
			}
			bool flag2 = part1;
			if (flag2)
			{
				text = text + storedId.Substring(5, 4) + "004";
			}
			else
			{
				byte[] bytes = c.ae.kz(Encoding.Unicode.GetBytes(text));
				text += bytes[6].ToString(":@BPJNE");
				text = text + bytes[7].ToString(":@BPJNE") + "004";
			}
			bool flag3 = part2;
			if (flag3)
			{
				text = text + storedId.Substring(10, 4) + "004";
			}
			else
			{
				byte[] bytes2 = c.ae.kz(Encoding.Unicode.GetBytes(text));
				text += bytes2[15].ToString(":@BPJNE");
				text = text + bytes2[7].ToString(":@BPJNE") + "004";
			}
			bool flag4 = part3;
			if (flag4)
			{
				text = text + storedId.Substring(15, 4) + "004";
			}
			else
			{
				byte[] bytes3 = c.ae.kz(Encoding.Unicode.GetBytes(text));
				text += bytes3[2].ToString(":@BPJNE");
				text = text + bytes3[14].ToString(":@BPJNE") + "004";
			}
			bool flag5 = part4;
			if (flag5)
			{
				text = text + storedId.Substring(20, 4) + "004";
			}
			else
			{
				byte[] bytes4 = c.ae.kz(Encoding.Unicode.GetBytes(text));
				text += bytes4[1].ToString(":@BPJNE");
				text = text + bytes4[9].ToString(":@BPJNE") + "004";
			}
			bool flag6 = part6;
			if (flag6)
			{
				// The last segment takes no "004", matching the live builders.
				text += storedId.Substring(25, 4);
			}
			else
			{
				byte[] bytes5 = c.ae.kz(Encoding.Unicode.GetBytes(text));
				text += bytes5[6].ToString(":@BPJNE");
				text += bytes5[8].ToString(":@BPJNE");
			}
			return text;
		}

		/// <summary>
		/// Uses the same segment scheme and locking, with al.oa as the stored value, al.sb for
		/// part2 and al.si for part4.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal static string GetMachineIdDefault(bool part1, bool part2, bool part3, bool part4, bool part5, bool part6, bool useStored)
		{
			object obj = al.ne;
			string result;
			bool flag = false;
			try
			{
				Monitor.Enter(obj, ref flag);
				bool flag2 = useStored && al.oa != null && al.oa.Length >= 29;
				if (flag2)
				{
					al.FormatStoredMachineId(al.oa, part1, part2, part3, part4, part5, part6);
				}
				string text = "";
				bool flag3 = part5;
				if (flag3)
				{
					byte[] bytes = c.ae.kz(Encoding.Unicode.GetBytes(al.sf()));
					text = bytes[3].ToString(":@BPJNE");
					text = text + bytes[11].ToString(":@BPJNE") + "004";
				}
				else
				{
					text = ":@BPJNELC";
				}
				bool flag4 = part1;
				if (flag4)
				{
					byte[] bytes2 = c.ae.kz(Encoding.Unicode.GetBytes(al.ry()));
					text += bytes2[3].ToString(":@BPJNE");
					text = text + bytes2[11].ToString(":@BPJNE") + "004";
				}
				else
				{
					byte[] bytes3 = c.ae.kz(Encoding.Unicode.GetBytes(text));
					text += bytes3[6].ToString(":@BPJNE");
					text = text + bytes3[7].ToString(":@BPJNE") + "004";
				}
				bool flag5 = part2;
				if (flag5)
				{
					byte[] bytes4 = c.ae.kz(Encoding.Unicode.GetBytes(al.sb()));
					text += bytes4[3].ToString(":@BPJNE");
					text = text + bytes4[11].ToString(":@BPJNE") + "004";
				}
				else
				{
					byte[] bytes5 = c.ae.kz(Encoding.Unicode.GetBytes(text));
					text += bytes5[15].ToString(":@BPJNE");
					text = text + bytes5[7].ToString(":@BPJNE") + "004";
				}
				bool flag6 = part3;
				if (flag6)
				{
					byte[] bytes6 = c.ae.kz(Encoding.Unicode.GetBytes(al.rz()));
					text += bytes6[3].ToString(":@BPJNE");
					text = text + bytes6[11].ToString(":@BPJNE") + "004";
				}
				else
				{
					byte[] bytes7 = c.ae.kz(Encoding.Unicode.GetBytes(text));
					text += bytes7[2].ToString(":@BPJNE");
					text = text + bytes7[14].ToString(":@BPJNE") + "004";
				}
				bool flag7 = part4;
				if (flag7)
				{
					byte[] bytes8 = c.ae.kz(Encoding.Unicode.GetBytes(al.si()));
					text += bytes8[3].ToString(":@BPJNE");
					text = text + bytes8[11].ToString(":@BPJNE") + "004";
				}
				else
				{
					byte[] bytes9 = c.ae.kz(Encoding.Unicode.GetBytes(text));
					text += bytes9[1].ToString(":@BPJNE");
					text = text + bytes9[9].ToString(":@BPJNE") + "004";
				}
				// As in the other builders, part6 closes the string with no trailing "004".
				bool flag8 = part6;
				if (flag8)
				{
					byte[] bytes10 = c.ae.kz(Encoding.Unicode.GetBytes(al.sg()));
					text += bytes10[3].ToString(":@BPJNE");
					text += bytes10[11].ToString(":@BPJNE");
				}
				else
				{
					byte[] bytes11 = c.ae.kz(Encoding.Unicode.GetBytes(text));
					text += bytes11[6].ToString(":@BPJNE");
					text += bytes11[8].ToString(":@BPJNE");
				}
				result = text;
			}
			finally
			{
				bool flag9 = flag;
				if (flag9)
				{
					Monitor.Exit(obj);
				}
			}
			return result;
		}
	}
}
