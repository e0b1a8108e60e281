/*
 * An activation rule holding a product key, an evaluation flag, an optional custom error message
 * and an enabled flag. Each setter calls nin and raises a change notice only when the value
 * differs. Validate passes to the base rule while the base status is neither byk nor bym.
 * Otherwise it reports a low-severity error, picking the custom message, then a no-key message,
 * then a message naming the key, and returns Invalid. The four settings are stored as XML
 * attributes ahead of the base body.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml;

[Serializable]
internal sealed class ProductKeyLicense : ActivationRuleBase
{
	public sealed class PlaceholderState
	{
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool isBlocked;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string productKey;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool isEvaluation;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string errorMessage;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool isEnabled = true;

	public string GetProductKey()
	{
		return productKey;
	}

	public void SetProductKey(string value)
	{
		nin();
		if (productKey != value)
		{
			// The new key is checked by ValueValidator.dve before it is stored.
			ValueValidator.dve(value, true);
			productKey = value;
			nhh(StringLookup.cvd(894815534));
		}
	}

	public bool GetIsEvaluation()
	{
		return isEvaluation;
	}

	public void SetIsEvaluation(bool value)
	{
		nin();
		if (isEvaluation != value)
		{
			isEvaluation = value;
			nhh(StringLookup.cvd(894815550));
		}
	}

	public string GetErrorMessage()
	{
		return errorMessage;
	}

	public void SetErrorMessage(string value)
	{
		nin();
		if (errorMessage != value)
		{
			errorMessage = value;
			nhh(StringLookup.cvd(894815499));
		}
	}

	public bool GetIsEnabled()
	{
		return isEnabled;
	}

	public void SetIsEnabled(bool value)
	{
		nin();
		if (isEnabled != value)
		{
			isEnabled = value;
			nhh(StringLookup.cvd(894825811));
		}
	}

	public override string DisplayName()
	{
		return EngineProvider.Invoke(StringLookup.cvd(894815517), new object[0]);
	}

	public override string XmlElementName()
	{
		return StringLookup.cvd(894815584);
	}

	/// <summary>
	/// While enabled, the rule always counts as available; when disabled, the base rule decides.
	/// </summary>
	public override bool IsAvailable()
	{
		if (isEnabled)
		{
			return true;
		}
		return base.IsAvailable();
	}

	public override DeployLX.Licensing.v5.ValidationResult Validate(LicenseContext context)
	{
		if (HasActiveStatus(context))
		{
			return base.Validate(context);
		}
		if (fbe(context))
		{
			context.eqi();
		}
		if (errorMessage != null)
		{
			context.esh(errorMessage, this, new object[] { DeployLX.Licensing.v5.ErrorSeverity.Low });
		}
		else if (productKey == null)
		{
			context.esh(StringLookup.cvd(894815605), this, null as Exception, DeployLX.Licensing.v5.ErrorSeverity.Low);
		}
		else
		{
			context.esh(StringLookup.cvd(894815553), this, null as Exception, DeployLX.Licensing.v5.ErrorSeverity.Low, productKey);
		}
		return DeployLX.Licensing.v5.ValidationResult.Invalid;
	}

	/// <summary>
	/// Validation is refused when the rule is disabled or isBlocked is set.
	/// </summary>
	protected override bool CanValidate(LicenseContext context)
	{
		if (!isEnabled)
		{
			return false;
		}
		if (isBlocked)
		{
			return false;
		}
		return true;
	}

	protected override bool ReadXmlBody(System.Xml.XmlReader reader)
	{
		// isEvaluation and isEnabled are true only when their attribute holds the specific lookup
		// value. A missing attribute gives false, even though isEnabled defaults to true.
		isEvaluation = reader.GetAttribute(StringLookup.cvd(894815658)) == StringLookup.cvd(894826509);
		isEnabled = reader.GetAttribute(StringLookup.cvd(894813861)) == StringLookup.cvd(894826509);
		productKey = reader.GetAttribute(StringLookup.cvd(894815671));
		errorMessage = reader.GetAttribute(StringLookup.cvd(894815623));
		if (!base.ReadXmlBody(reader))
		{
			return false;
		}
		if (!nij(reader))
		{
			return false;
		}
		return true;
	}

	protected override bool WriteXmlBody(System.Xml.XmlWriter writer, ValidationMode mode)
	{
		ArgumentGuard.eku(writer, StringLookup.cvd(894812553));
		// The attributes are written before base.WriteXmlBody because XmlWriter needs an element's
		// attributes before its content. Null strings and false flags are left out, which reads
		// back as null and false.
		if (productKey != null)
		{
			writer.WriteAttributeString(StringLookup.cvd(894815671), productKey);
		}
		if (isEvaluation)
		{
			writer.WriteAttributeString(StringLookup.cvd(894815658), StringLookup.cvd(894826509));
		}
		if (isEnabled)
		{
			writer.WriteAttributeString(StringLookup.cvd(894813861), StringLookup.cvd(894826509));
		}
		if (errorMessage != null)
		{
			writer.WriteAttributeString(StringLookup.cvd(894815623), errorMessage);
		}
		return base.WriteXmlBody(writer, mode);
	}

	public bool HasActiveStatus(LicenseContext context)
	{
		ValidationState status = base.GetValidationStatus(context);
		// Statuses byk and bym count as not active.
		if (status == ValidationState.byk || status == ValidationState.bym)
		{
			return false;
		}
		return true;
	}
}
