/*
 * Holds the process-wide licensing state and exposes it through static members, then defines
 * serialization surrogates for geometry types. Every license property reads the single static
 * session and returns null or 0 when none is loaded; ReleaseLicense disposes it and clears the
 * field. Unlocking and flag queries pass their arguments as object arrays through ServiceProxy,
 * and Log only writes when LicenseContext reports logging as enabled. Assembly attributes feed the
 * product, version and about strings, and the registry readers use the major version of the
 * LicenseSession assembly to choose which value to read, caching the install and data paths. Each
 * surrogate stores an object's data in public fields: CopyDataFromObject fills them and calls the
 * base class to add inherited fields, while ConvertToObject builds a new instance from them.
 */
namespace devDept
{
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Reflection;
    using devDept.Diagnostic;
    using Microsoft.Win32;

    /// <summary>
    /// All members are static, so the whole process shares one license state; the public
    /// constructor creates an instance with nothing to hold.
    /// </summary>
    public sealed class LicenseManager
    {
	/// <summary>
	/// The single current session; null means no license is loaded, and every property that reads
	/// it checks for null first.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static LicenseSession license = null;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static String copyright = null;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static String build = null;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static String errorMessage = null;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static String installPath = null;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private static String dataPath = null;
	public LicenseManager()
	{
	}
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	readonly static bool enabled = true;
	internal static bool IsEnabled() { return enabled; }
	internal static LicenseSession GetLicense()
	{
	    return license;
	}
	private static void SetLicense(LicenseSession value)
	{
	    license = value;
	}
	/// <summary>
	/// Disposes the session if one exists and then clears the field, so later getters see null and
	/// do not reach a disposed session; calling it with no session only clears the field.
	/// </summary>
	internal static void ReleaseLicense()
	{
	    if (GetLicense() == null)
	    {
	    }
	    else
	    {
		GetLicense().Dispose();
	    }
	    SetLicense(null);
	}
	internal static String GetProductIdentifier()
	{
	    return StringLookup.cvd(894744495);
	}
	/// <summary>
	/// Returns 0 when no session is loaded; otherwise the explicit cast, in the default unchecked
	/// context, keeps only the low eight bits of the session's value.
	/// </summary>
	public static Byte Initialized
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return 0;
		}
		else
		{
		    return (Byte)GetLicense().dej();
		}
	    }
	}
	/// <summary>
	/// SerialNumber, Username and Organization all return null when no session is loaded and
	/// otherwise pass through the session's value unchanged.
	/// </summary>
	public static String SerialNumber
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return null;
		}
		else
		{
		    return GetLicense().guy();
		}
	    }
	}
	public static String Username
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return null;
		}
		else
		{
		    return GetLicense().guz();
		}
	    }
	}
	public static String Organization
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return null;
		}
		else
		{
		    return GetLicense().gvb();
		}
	    }
	}
	/// <summary>
	/// DaysTotal and DaysRemaining return 0 without a session, so a caller cannot tell a missing
	/// license from a count of zero.
	/// </summary>
	public static Int32 DaysTotal
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return 0;
		}
		else
		{
		    return GetLicense().gvf();
		}
	    }
	}
	public static Int32 DaysRemaining
	{
	    get
	    {
		if (GetLicense() == null)
		{
		    return 0;
		}
		else
		{
		    return GetLicense().gvd();
		}
	    }
	}
	public static String Copyright
	{
	    get
	    {
		return copyright;
	    }
	}
	private static void SetCopyright(String value)
	{
	    copyright = value;
	}
	public static String Build
	{
	    get
	    {
		return build;
	    }
	}
	private static void SetBuild(String value)
	{
	    build = value;
	}
	public static String ErrorMessage
	{
	    get
	    {
		return errorMessage;
	    }
	}
	private static void SetErrorMessage(String value)
	{
	    errorMessage = value;
	}
	/// <summary>
	/// Uses the runtime type of sender, so a null sender throws NullReferenceException before
	/// anything reaches UnlockCore.
	/// </summary>
	public static void Unlock(Object sender, String serialNumber)
	{
	    UnlockCore(sender.GetType(), serialNumber);
	}
	public static void Unlock(Type objectType, String serialNumber)
	{
	    UnlockCore(objectType, serialNumber);
	}
	/// <summary>
	/// Boxes the type and serial number into an argument array and sends them through the proxy;
	/// nothing is returned, so any outcome must be read back from other members.
	/// </summary>
	private static void UnlockCore(Type objectType, String serialNumber)
	{
	    ServiceProxy.gqx().bke(ServiceProxy.gqz(), null, new Object[] { objectType, serialNumber });
	}
	internal static Boolean IsLoggingEnabled()
	{
	    return LicenseContext.eru();
	}
	/// <summary>
	/// Returns at once when logging is off; Error and Warning pass the exception on, Info and
	/// Verbose drop it, and TraceLevel.Off or any other value logs nothing.
	/// </summary>
	internal static void Log(String message, TraceLevel level, Exception exception, Object[] args)
	{
	    if (!IsLoggingEnabled()) return;
	    switch (level)
	    {
		case TraceLevel.Error:
		    Logger.Instance.Error(message, exception, args);
		    break;
		case TraceLevel.Warning:
		    Logger.Instance.Warn(message, exception, args);
		    break;
		case TraceLevel.Info:
		    Logger.Instance.Info(message, args);
		    break;
		case TraceLevel.Verbose:
		    Logger.Instance.Trace(message, args);
		    break;
	    }
	}
	[AmbientValue(true)]
	private static Double[] GetLicenseValues(Byte code)
	{
	    if (GetLicense() == null)
	    {
		return null;
	    }
	    else
	    {
		return GetLicense().gvq();
	    }
	}
	[AmbientValue(true)]
	private static Boolean[] QueryFlags(Byte first, Byte second)
	{
	    return (Boolean[])ServiceProxy.gqx().bma(ServiceProxy.gqz(), "C$*=oj5T%U", new Object[] { first, second });
	}
	[AmbientValue(true)]
	private static Boolean[] QueryFlags(Byte first, Byte second, Byte third)
	{
	    return (Boolean[])ServiceProxy.gqx().bma(ServiceProxy.gqz(), "FQPF@j5T%U", new Object[] { first, second, third });
	}
	[AmbientValue(true)]
	private static void SetFlags(Byte first, Byte second, Byte third, Byte fourth)
	{
	    // Same call shape as UnlockCore, with four boxed bytes and no result.
	    ServiceProxy.gqx().bke(ServiceProxy.gqz(), null, new Object[] { first, second, third, fourth });
	}
	[AmbientValue(true)]
	private static Boolean[] QueryFlags(Byte first, Byte second, Byte third, Byte fourth, Byte fifth)
	{
	    return (Boolean[])ServiceProxy.gqx().bma(ServiceProxy.gqz(), "ETV<&j5T%U", new Object[] { first, second, third, fourth, fifth });
	}
	internal static Assembly GetAssemblyInfo(Type type, out String product, out String title, out String company, out Version version, out String identifier, out String copyrightText)
	{
	    Assembly assembly = Assembly.GetAssembly(type);
	    AssemblyName assemblyName = assembly.GetName();
	    version = assemblyName.Version;
	    product = ((AssemblyProductAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyProductAttribute))).Product;
	    title = ((AssemblyTitleAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyTitleAttribute))).Title;
	    // Removes every occurrence of a lookup string from the title before it is handed back.
	    title = title.Replace(StringLookup.cvd(894743669), String.Empty);
	    company = ((AssemblyCompanyAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyCompanyAttribute))).Company;
	    copyrightText = ((AssemblyCopyrightAttribute)Attribute.GetCustomAttribute(assembly, typeof(AssemblyCopyrightAttribute))).Copyright;
	    identifier = GetProductIdentifier();
	    return assembly;
	}
	/// <summary>
	/// Joins product, identifier and major version, with the same separator between each pair; for
	/// product "P", identifier "I" and version 12.3 the result is "P", separator, "I", separator,
	/// "12".
	/// </summary>
	internal static String GetProductVersionString(Type type, out String company)
	{
	    String majorText;
	    String product;
	    Version version;
	    String identifier;
	    Int32 major;
	    String title;
	    String copyrightText;
	    LicenseManager.GetAssemblyInfo(type, out product, out title, out company, out version, out identifier, out copyrightText);
	    major = version.Major;
	    majorText = major.ToString();
	    return product + StringLookup.cvd(894805893) + identifier + StringLookup.cvd(894805893) + majorText;
	}
	/// <summary>
	/// Builds two results: versionText from major, minor and build, and the returned text from the
	/// title and full version, with the company and then a notice added when requested.
	/// </summary>
	internal static String BuildAboutText(Type type, out String copyrightText, out String versionText, Boolean includeCompany, Boolean appendNotice)
	{
	    String text;
	    Version version;
	    String title;
	    String company;
	    String product;
	    String identifier;
	    LicenseManager.GetAssemblyInfo(type, out product, out title, out company, out version, out identifier, out copyrightText);
	    // For a version with only two parts, Version.Build is -1, and that value is what gets
	    // formatted.
	    versionText = String.Format(StringLookup.cvd(894743622), version.Major, version.Minor, version.Build);
	    // A second removal, applied on top of the one already done in GetAssemblyInfo.
	    title = title.Replace(StringLookup.cvd(894743636), String.Empty);
	    text = String.Format(StringLookup.cvd(894824087), title, version);
	    // The company is added only when includeCompany is set and the company is not null or
	    // empty, so an empty company attribute leaves the text unchanged.
	    if ((includeCompany) && (!String.IsNullOrEmpty(company)))
	    {
		text = String.Format(StringLookup.cvd(894743717), text, company);
	    }
	    if (appendNotice)
	    {
		text = text + StringLookup.cvd(894743730);
	    }
	    return text;
	}
	/// <summary>
	/// With create set, the key is created or opened for writing under one name; otherwise a first
	/// name is tried read-only, falling back to the second. Any exception, including one from a
	/// null parent, yields null, and the caller owns and must dispose any key returned.
	/// </summary>
	internal static Microsoft.Win32.RegistryKey OpenOrCreateKey(Microsoft.Win32.RegistryKey parent, Boolean create)
	{
	    if (IsEnabled() != true)
	    {
		return null;
	    }
	    try
	    {
		Microsoft.Win32.RegistryKey key = null;
		if (create == true)
		{
		    key = parent.CreateSubKey(StringLookup.cvd(894743705));
		}
		else
		{
		    key = parent.OpenSubKey(StringLookup.cvd(894743800));
		    if (key == null)
		    {
			key = parent.OpenSubKey(StringLookup.cvd(894743705));
		    }
		}
		return key;
	    }
	    catch (Exception)
	    {
		return null;
	    }
	}
	/// <summary>
	/// Reads the value named by formatting name with the major version of the LicenseSession
	/// assembly, from LocalMachine, without creating anything.
	/// </summary>
	internal static String ReadRegistryValue(String name)
	{
	    String value;
	    Version version;
	    String product;
	    String title;
	    String company;
	    String identifier;
	    LicenseManager.GetAssemblyInfo(typeof(LicenseSession), out product, out title, out company, out version, out identifier, out value);
	    Microsoft.Win32.RegistryKey key = OpenOrCreateKey(Registry.LocalMachine, false);
	    try
	    {
		// If no key was opened, calling GetValue throws and the catch returns an empty string; if
		// the key exists but has no such value, GetValue returns null and null is returned.
		value = (String)key.GetValue(String.Format(StringLookup.cvd(894824087), name, version.Major));
	    }
	    catch (Exception)
	    {
		value = String.Empty;
	    }
	    finally
	    {
		// The key is disposed on every path, whether or not the read succeeded.
		if (key != null)
		    ((IDisposable)key).Dispose();
	    }
	    return value;
	}
	internal static String GetInstallPath()
	{
	    // The cache test is IsNullOrEmpty, so a lookup that returned null or an empty string is
	    // tried again on the next call; there is no locking around the shared field.
	    if (String.IsNullOrEmpty(installPath))
	    {
		installPath = LicenseManager.ReadRegistryValue(StringLookup.cvd(894743851));
	    }
	    return installPath;
	}
	internal static String GetDataPath()
	{
	    if (String.IsNullOrEmpty(dataPath))
	    {
		dataPath = LicenseManager.ReadRegistryValue(StringLookup.cvd(894743862));
	    }
	    return dataPath;
	}
    }
}
namespace devDept.Serialization
{
    using System;

    /// <summary>
    /// Stores only Index; each derived class builds its concrete surface in ConvertToObject and
    /// adds its own fields in CopyDataFromObject.
    /// </summary>
    public abstract class AnalyticSurfSurrogate : Surrogate<Geometry.AnalyticSurf>
    {
	public Int32 Index;
	protected abstract override Geometry.AnalyticSurf ConvertToObject();
	public AnalyticSurfSurrogate(Geometry.AnalyticSurf analyticSurf) : base(analyticSurf) { }
	protected override void CopyDataToObject(Geometry.AnalyticSurf analyticSurf)
	{
	    analyticSurf.Index = this.Index;
	}
	protected override void CopyDataFromObject(Geometry.AnalyticSurf analyticSurf)
	{
	    this.Index = analyticSurf.Index;
	}
	/// <summary>
	/// Both implicit conversions map null to null, so a missing surface and a missing surrogate
	/// round-trip without an exception.
	/// </summary>
	public static implicit operator Geometry.AnalyticSurf(AnalyticSurfSurrogate surrogate)
	{
	    if (surrogate != null)
	    {
		return surrogate.ConvertToObject();
	    }
	    else
	    {
		return null;
	    }
	}
	public static implicit operator AnalyticSurfSurrogate(Geometry.AnalyticSurf source)
	{
	    if (source != null)
	    {
		return source.ConvertToSurrogate();
	    }
	    else
	    {
		return null;
	    }
	}
    }
    /// <summary>
    /// Each constraint surrogate builds its constraint with a null sketch and lets the inherited
    /// CopyDataToObject fill it, so the new object is not yet attached to any sketch.
    /// </summary>
    public class CoincidentConstraintSurrogate : ConstraintSurrogate
    {
	public CoincidentConstraintSurrogate(Geometry.ConstraintSolver.CoincidentConstraint coincidentConstraint) : base (coincidentConstraint) { }
	protected override Geometry.ConstraintSolver.SketchItem ConvertToObject()
	{
	    Geometry.ConstraintSolver.CoincidentConstraint result =
		    new Geometry.ConstraintSolver.CoincidentConstraint((Geometry.ConstraintSolver.SketchInternal)null);
	    this.CopyDataToObject(result);
	    return result;
	}
    }
    public class CollinearConstraintSurrogate : ConstraintSurrogate
    {
	public CollinearConstraintSurrogate(Geometry.ConstraintSolver.CollinearConstraint collinearConstraint) : base(collinearConstraint) { }
	protected override Geometry.ConstraintSolver.SketchItem ConvertToObject()
	{
	    Geometry.ConstraintSolver.CollinearConstraint result =
		    new Geometry.ConstraintSolver.CollinearConstraint((Geometry.ConstraintSolver.SketchInternal)null);
	    this.CopyDataToObject(result);
	    return result;
	}
    }
    public class CollinearPointsConstraintSurrogate : HVConstraintSurrogate
    {
	public CollinearPointsConstraintSurrogate(Geometry.ConstraintSolver.CollinearPointsConstraint collinearPointsConstraint) : base(collinearPointsConstraint) { }
	protected override Geometry.ConstraintSolver.SketchItem ConvertToObject()
	{
	    Geometry.ConstraintSolver.CollinearPointsConstraint result =
		    new Geometry.ConstraintSolver.CollinearPointsConstraint((Geometry.ConstraintSolver.SketchInternal)null);
	    this.CopyDataToObject(result);
	    return result;
	}
    }
    /// <summary>
    /// Adds the color bytes; ConvertToObject passes every field straight to the constructor and
    /// does not call CopyDataToObject.
    /// </summary>
    public class ColorSmoothTriangleSurrogate : SmoothTriangleSurrogate
    {
	public Byte R;
	public Byte G;
	public Byte B;
	public ColorSmoothTriangleSurrogate(Geometry.ColorSmoothTriangle colorSmoothTriangle) : base(colorSmoothTriangle) { }
	protected override Geometry.IndexLine ConvertToObject()
	{
	    return new Geometry.ColorSmoothTriangle(this.V1, this.V2, this.V3, this.N1, this.N2, this.N3, this.R, this.G, this.B);
	}
	/// <summary>
	/// The as-cast yields null for any other type, so reading R then throws NullReferenceException;
	/// the base call afterwards copies the vertex and normal data.
	/// </summary>
	protected override void CopyDataFromObject(Geometry.IndexLine indexLine)
	{
	    var colorSmoothTriangle = indexLine as Geometry.ColorSmoothTriangle;
	    this.R = colorSmoothTriangle.R;
	    this.G = colorSmoothTriangle.G;
	    this.B = colorSmoothTriangle.B;
	    base.CopyDataFromObject(indexLine);
	}
    }
    public class ColorTriangleSurrogate : IndexTriangleSurrogate
    {
	public Byte R;
	public Byte G;
	public Byte B;
	public ColorTriangleSurrogate(Geometry.ColorTriangle colorTriangle) : base (colorTriangle) { }
	protected override Geometry.IndexLine ConvertToObject()
	{
	    return new Geometry.ColorTriangle(this.V1, this.V2, this.V3, this.R, this.G, this.B);
	}
	protected override void CopyDataFromObject(Geometry.IndexLine indexLine)
	{
	    var colorTriangle = indexLine as Geometry.ColorTriangle;
	    this.R = colorTriangle.R;
	    this.G = colorTriangle.G;
	    this.B = colorTriangle.B;
	    base.CopyDataFromObject(indexLine);
	}
    }
    public class ConcentricCirclesDistanceConstraintSurrogate : ValueConstraintSurrogate
    {
	public ConcentricCirclesDistanceConstraintSurrogate(Geometry.ConstraintSolver.ConcentricCirclesDistanceConstraint coincidentConstraint) : base(coincidentConstraint) { }
	protected override Geometry.ConstraintSolver.SketchItem ConvertToObject()
	{
	    Geometry.ConstraintSolver.ConcentricCirclesDistanceConstraint result =
		    new Geometry.ConstraintSolver.ConcentricCirclesDistanceConstraint((Geometry.ConstraintSolver.SketchInternal)null);
	    this.CopyDataToObject(result);
	    return result;
	}
    }
    /// <summary>
    /// ConvertToObject passes plane, radius, half angle and index to the constructor and then runs
    /// CopyDataToObject, whose AnalyticSurfSurrogate version sets Index again.
    /// </summary>
    public class ConicalSurfSurrogate : CylindricalSurfSurrogate
    {
	public Double HalfAngle;
	public ConicalSurfSurrogate(Geometry.ConicalSurf conicalSurf) : base(conicalSurf) { }
	protected override Geometry.AnalyticSurf ConvertToObject()
	{
	    Geometry.ConicalSurf analyticSurf = new Geometry.ConicalSurf(this.Plane, this.Radius, this.HalfAngle, this.Index);
	    this.CopyDataToObject(analyticSurf);
	    return analyticSurf;
	}
	/// <summary>
	/// Copies HalfAngle and then calls the base class, which in turn copies Radius before calling
	/// its own base for the inherited fields.
	/// </summary>
	protected override void CopyDataFromObject(Geometry.AnalyticSurf anSurf)
	{
	    var cSurf = anSurf as Geometry.ConicalSurf;
	    this.HalfAngle = cSurf.HalfAngle;
	    base.CopyDataFromObject(cSurf);
	}
    }
    public class CylindricalSurfSurrogate : PlanarSurfSurrogate
    {
	public Double Radius;
	public CylindricalSurfSurrogate(Geometry.CylindricalSurf cylindricalSurf) : base(cylindricalSurf) { }
	protected override Geometry.AnalyticSurf ConvertToObject()
	{
	    Geometry.CylindricalSurf analyticSurf = new Geometry.CylindricalSurf(this.Plane, this.Radius, this.Index);
	    this.CopyDataToObject(analyticSurf);
	    return analyticSurf;
	}
	protected override void CopyDataFromObject(Geometry.AnalyticSurf anSurf)
	{
	    var cSurf = anSurf as Geometry.CylindricalSurf;
	    this.Radius = cSurf.Radius;
	    base.CopyDataFromObject(cSurf);
	}
    }
    public class DiameterConstraintSurrogate : RadiusConstraintSurrogate
    {
	public DiameterConstraintSurrogate(Geometry.ConstraintSolver.DiameterConstraint diameterConstraint) : base(diameterConstraint) { }
	protected override Geometry.ConstraintSolver.SketchItem ConvertToObject()
	{
	    Geometry.ConstraintSolver.DiameterConstraint result =
		    new Geometry.ConstraintSolver.DiameterConstraint((Geometry.ConstraintSolver.SketchInternal)null);
	    this.CopyDataToObject(result);
	    return result;
	}
    }
    /// <summary>
    /// ElementIndex comes first in the constructor's arguments, ahead of the two vertex indices.
    /// </summary>
    public class FemIndexLineExSurrogate : IndexLineSurrogate
    {
	public Int32 ElementIndex;
	public FemIndexLineExSurrogate(Geometry.Fem.IndexLineEx femLine) : base(femLine) { }
	protected override Geometry.IndexLine ConvertToObject()
	{
	    return new Geometry.Fem.IndexLineEx(this.ElementIndex, this.V1, this.V2);
	}
	protected override void CopyDataFromObject(Geometry.IndexLine indexLine)
	{
	    var femLineEx = indexLine as Geometry.Fem.IndexLineEx;
	    this.ElementIndex = femLineEx.ElementIndex;
	    base.CopyDataFromObject(femLineEx);
	}
    }
    /// <summary>
    /// Same pattern as the line surrogate, with three vertex indices taken from the triangle base
    /// class.
    /// </summary>
    public class FemIndexTriangleExSurrogate : IndexTriangleSurrogate
    {
	public Int32 ElementIndex;
	public FemIndexTriangleExSurrogate(Geometry.Fem.IndexTriangleEx femTriangle) : base(femTriangle) { }
	protected override Geometry.IndexLine ConvertToObject()
	{
	    return new Geometry.Fem.IndexTriangleEx(this.ElementIndex, this.V1, this.V2, this.V3);
	}
	protected override void CopyDataFromObject(Geometry.IndexLine indexLine)
	{
	    var femTriangleEx = indexLine as Geometry.Fem.IndexTriangleEx;
	    this.ElementIndex = femTriangleEx.ElementIndex;
	    base.CopyDataFromObject(femTriangleEx);
	}
    }
    /// <summary>
    /// Adds the Domain interval to the data inherited from GCircleSurrogate.
    /// </summary>
    public class GArcSurrogate : GCircleSurrogate
    {
	public Geometry.Interval Domain;
	public GArcSurrogate(Geometry.Entities.GArc gArc) : base(gArc) { }
	protected override Geometry.Entities.GEntity ConvertToObject()
	{
	    // The plane's origin is passed as the center, and the domain's t0 and t1 are passed as the
	    // two bounds.
	    Geometry.Entities.GArc gArc = new Geometry.Entities.GArc(this.Plane, this.Plane.Origin, this.Radius, this.Domain.t0, this.Domain.t1);
	    this.CopyDataToObject(gArc);
	    return gArc;
	}
	protected override void CopyDataFromObject(Geometry.Entities.GEntity entity)
	{
		// A direct cast, unlike the as-casts used elsewhere, so any other entity type throws
		// InvalidCastException before any field is copied.
		Geometry.Entities.GArc gArc = (Geometry.Entities.GArc)entity;
		this.Domain = gArc.Domain;
	    base.CopyDataFromObject(entity);
	}
    }
}
