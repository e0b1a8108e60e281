/*
 * A base license rule that decides whether the running program may use the license, judged by the
 * file name of the entry assembly without its extension. At design time every process is allowed.
 * At run time a process passes when its name matches one of six built-in names (only when
 * useDefaultNames is set) or a configured name. Name comparisons ignore case. The configured names
 * forward their changes through nhg, and the flag and list are read from and written to XML.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Xml;

[Serializable]
internal abstract class ProcessRestriction : LicenseBase
{
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private ProcessNameCollection processNames;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool useDefaultNames = true;

	protected ProcessRestriction()
	{
		processNames = new ProcessNameCollection();
		processNames.odx(OnProcessNamesChanged);
	}

	private void OnProcessNamesChanged(object sender, ChangeEventArgs e)
	{
		nhg(sender, StringLookup.cvd(894815184), e);
	}

	public ProcessNameCollection GetProcessNames()
	{
		return processNames;
	}

	public bool GetUseDefaultNames()
	{
		return useDefaultNames;
	}

	public void SetUseDefaultNames(bool value)
	{
		// The change notice is raised only when the value actually changes.
		nin();
		if (useDefaultNames != value)
		{
			useDefaultNames = value;
			nhh(StringLookup.cvd(894814240));
		}
	}

	protected bool IsAllowedProcess(LicenseContext context)
	{
		if (context.UsageMode == LicenseUsageMode.Designtime)
		{
			return true;
		}
		// With no configured names, the result is false even when useDefaultNames is set, because
		// the built-in names are checked only inside this branch.
		if (processNames.Count > 0)
		{
			Assembly entryAssembly = Assembly.GetEntryAssembly();
			// A missing entry assembly gives false.
			if (entryAssembly != null)
			{
				string fileNameWithoutExtension = Path.GetFileNameWithoutExtension(entryAssembly.Location);
				if (fileNameWithoutExtension != null)
				{
					if (useDefaultNames)
					{
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814214), ignoreCase: true) == 0)
						{
							return true;
						}
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814236), ignoreCase: true) == 0)
						{
							return true;
						}
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814227), ignoreCase: true) == 0)
						{
							return true;
						}
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814313), ignoreCase: true) == 0)
						{
							return true;
						}
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814304), ignoreCase: true) == 0)
						{
							return true;
						}
						if (string.Compare(fileNameWithoutExtension, StringLookup.cvd(894814324), ignoreCase: true) == 0)
						{
							return true;
						}
					}
					foreach (string item in processNames)
					{
						if (string.Compare(item, fileNameWithoutExtension, ignoreCase: true) == 0)
						{
							return true;
						}
						// A configured name longer than 4 characters that ends in the 4-character
						// suffix from the lookup also matches. Its first characters, up to the
						// file name's length, are compared with the file name.
						if (item.Length > 4 && string.Compare(item, item.Length - 4, StringLookup.cvd(894814282), 0, 4, ignoreCase: true) == 0 && string.Compare(item, 0, fileNameWithoutExtension, 0, fileNameWithoutExtension.Length, ignoreCase: true) == 0)
						{
							return true;
						}
					}
				}
			}
		}
		return false;
	}

	protected override bool ReadXmlBody(System.Xml.XmlReader reader)
	{
		// A missing attribute leaves useDefaultNames true, and only the specific lookup value
		// turns it off.
		useDefaultNames = reader.GetAttribute(StringLookup.cvd(894814303)) != StringLookup.cvd(894813798);
		processNames.Clear();
		if (reader.IsEmptyElement)
		{
			reader.Read();
			return true;
		}
		reader.Read();
		while (!reader.EOF)
		{
			if (reader.IsStartElement())
			{
				string name = reader.Name;
				if (name == StringLookup.cvd(894814373))
				{
					if (!processNames.dba(reader, null, StringLookup.cvd(894814373), StringLookup.cvd(894812320), false))
					{
						return false;
					}
				}
				else if (name == StringLookup.cvd(894814099))
				{
					if (!nii(reader))
					{
						return false;
					}
				}
				else
				{
					reader.Skip();
				}
			}
			else
			{
				reader.Read();
				break;
			}
		}
		return true;
	}

	protected override bool WriteXmlBody(System.Xml.XmlWriter writer, ValidationMode mode)
	{
		// The attribute is written only when the flag is off, which matches the default used when
		// reading.
		if (!useDefaultNames)
		{
			writer.WriteAttributeString(StringLookup.cvd(894814303), StringLookup.cvd(894813798));
		}
		processNames.nzt(writer, null, StringLookup.cvd(894814373), StringLookup.cvd(894812320));
		return true;
	}

	protected internal override void ResetState()
	{
		base.ResetState();
		processNames.dav();
	}
}
