/*
 * A license rule that applies only on machines matching its lists. The excluded list is checked
 * first, and any match rules the machine out. An empty included list admits every other machine;
 * otherwise the machine must match at least one included entry. When the rule does not apply,
 * Validate reports an error through the context, and GetValidationStatus returns byk. Each list
 * forwards its changes through nhg under its own name. The two lists are read from and written to
 * XML child elements.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;

[Serializable]
internal sealed class MachineRestriction : LicenseBase
{
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private RuleItemCollection includedItems;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private RuleItemCollection excludedItems;

	public MachineRestriction()
	{
		includedItems = new RuleItemCollection();
		includedItems.odx(OnIncludedItemsChanged);
		excludedItems = new RuleItemCollection();
		excludedItems.odx(delegate(object sender, ChangeEventArgs e)
		{
			nhg(sender, StringLookup.cvd(894807516), e);
		});
	}

	private void OnIncludedItemsChanged(object sender, ChangeEventArgs e)
	{
		nhg(sender, StringLookup.cvd(894806565), e);
	}

	public override string DisplayName()
	{
		return EngineProvider.Invoke(StringLookup.cvd(894806577), new object[0]);
	}

	public override string XmlElementName()
	{
		return StringLookup.cvd(894805010);
	}

	public RuleItemCollection GetIncludedItems()
	{
		return includedItems;
	}

	public RuleItemCollection GetExcludedItems()
	{
		return excludedItems;
	}

	/// <summary>
	/// Only an applicable rule reaches base validation.
	/// </summary>
	public override DeployLX.Licensing.v5.ValidationResult Validate(LicenseContext context)
	{
		if (IsApplicable(context))
		{
			return base.Validate(context);
		}
		return context.esh(StringLookup.cvd(894806550), this);
	}

	protected bool IsApplicable(LicenseContext context)
	{
		// The current machine's identity is compared with each list entry through gwq.
		MachineIdentity current = MachineIdentity.gwo();
		foreach (MachineIdentity excluded in excludedItems)
		{
			if (current.gwq(excluded))
			{
				return false;
			}
		}
		if (includedItems.Count == 0)
		{
			return true;
		}
		foreach (MachineIdentity included in includedItems)
		{
			if (current.gwq(included))
			{
				return true;
			}
		}
		return false;
	}

	public override ValidationState GetValidationStatus(LicenseContext context)
	{
		if (!IsApplicable(context))
		{
			return ValidationState.byk;
		}
		return base.GetValidationStatus(context);
	}

	/// <summary>
	/// Both lists are cleared first, so the XML replaces whatever was held. Unknown child elements
	/// are skipped. The first node that is not a start element is consumed and ends the loop. A
	/// failure from any item stops reading with false.
	/// </summary>
	protected override bool ReadXmlBody(System.Xml.XmlReader reader)
	{
		excludedItems.Clear();
		includedItems.Clear();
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
				if (name == StringLookup.cvd(894806625))
				{
					if (!ReadItems(includedItems, reader))
					{
						return false;
					}
				}
				else if (name == StringLookup.cvd(894806643))
				{
					if (!ReadItems(excludedItems, reader))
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

	/// <summary>
	/// Reads child entries into items. Only elements with the expected name become MachineIdentity
	/// objects, and other elements are skipped.
	/// </summary>
	private static bool ReadItems(RuleItemCollection items, System.Xml.XmlReader reader)
	{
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
				if (reader.Name == StringLookup.cvd(894806594))
				{
					MachineIdentity identity = new MachineIdentity();
					if (!identity.gws(reader))
					{
						return false;
					}
					items.nzw(identity);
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

	/// <summary>
	/// Empty lists are not written, so reading them back gives empty lists again.
	/// </summary>
	protected override bool WriteXmlBody(System.Xml.XmlWriter writer, ValidationMode mode)
	{
		if (includedItems.Count > 0)
		{
			writer.WriteStartElement(StringLookup.cvd(894806625));
			foreach (MachineIdentity item in includedItems)
			{
				if (!item.gwr(writer))
				{
					return false;
				}
			}
			writer.WriteEndElement();
		}
		if (excludedItems.Count > 0)
		{
			writer.WriteStartElement(StringLookup.cvd(894806643));
			foreach (MachineIdentity item2 in excludedItems)
			{
				if (!item2.gwr(writer))
				{
					return false;
				}
			}
			writer.WriteEndElement();
		}
		return true;
	}

	protected internal override void ResetState()
	{
		base.ResetState();
		includedItems.dav();
		excludedItems.dav();
	}
}
