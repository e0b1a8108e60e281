/*
 * A license class for the product, built on a base license type. Validate maps the status from
 * LicenseManager onto one of the three status strings, stores it in statusText, and then defers to
 * the base validation. Writing custom data only marks the state as written, and reading delegates
 * to ReadStoredData.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Xml;

[Serializable()]
sealed class ProductLicense : LicenseBase
{
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    static readonly List<string> statuses;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    string statusText;


    static ProductLicense()
    {
        // The list order matches the strings Validate assigns. The first entry serves both as the
        // unset default and for a status with no verdict.
        statuses = new List<string>();
        statuses.Add(StringLookup.Get(894795355));
        statuses.Add(StringLookup.Get(894795437));
        statuses.Add(StringLookup.Get(894795454));
    }


    public ProductLicense()
    {

    }


    public override string LicenseTitle
    {
        get
        {
            return EngineProvider.Invoke(StringLookup.Get(894795440), new object[0]);
        }
    }


    public override string LicenseCode
    {
        get
        {
            return StringLookup.Get(894795497);
        }
    }


    public override string StatusText
    {
        get
        {
            // Until Validate has run, the first status string is reported.
            return statusText ?? StringLookup.Get(894795355);
        }
    }


    public override IList<string> Statuses
    {
        get
        {
            return statuses;
        }
    }


    protected bool? EvaluateLicense(LicenseContext context)
    {
        // None or Error gives no verdict. Any other status yields true only if its enum value lies
        // after Valid.
        LicenseStatus status = (LicenseStatus)LicenseManager.GetStatus();
        if ((status == LicenseStatus.None) || (status == LicenseStatus.Error))
        {
            return null;
        }
        return (status > LicenseStatus.Valid);
    }


    public override DeployLX.Licensing.v5.ValidationResult Validate(LicenseContext context)
    {
        bool? result = EvaluateLicense(context);
        if (!result.HasValue)
        {
            statusText = StringLookup.Get(894795355);
        }
        else
        {
            // A true result maps to the third status string, and false maps to the second.
            statusText = result.Value ? StringLookup.Get(894795454) : StringLookup.Get(894795437);
        }
        return base.Validate(context);
    }


    protected override bool WriteCustomData(XmlWriter writer, ValidationMode mode)
    {
        if (mode == ValidationMode.Write)
        {
            // The state is marked only in Write mode; every mode reports success.
            MarkState(LicenseSettingsBase.Written);
        }
        return true;
    }


    protected override bool ReadCustomData(XmlReader reader)
    {
        return ReadStoredData(reader);
    }


    public sealed class LicenseDefaults
    {
        public LicenseDefaults()
        {
        }
    }
}
