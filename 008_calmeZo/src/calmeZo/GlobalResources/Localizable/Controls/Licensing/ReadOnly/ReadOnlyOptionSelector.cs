using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable.Controls.Licensing.ReadOnly
{
[DebuggerNonUserCode]
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
public class ReadOnlyOptionSelector
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal ReadOnlyOptionSelector()
	{
	}

	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public static ResourceManager ResourceManager
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			if (ReferenceEquals(_resMgr, null))
			{
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector", typeof(ReadOnlyOptionSelector).Assembly);
			}
			return _resMgr;
		}
	}

	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public static CultureInfo Culture
	{
		get
		{
			return _culture;
		}
		[MethodImpl(MethodImplOptions.NoInlining)]
		set
		{
			_culture = value;
		}
	}

	public static string str_EnterReadOnlyModeAutomaticallyOnStartup
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_EnterReadOnlyModeAutomaticallyOnStartup", _culture);
		}
	}

	public static string str_EnterReadOnlyModeThisTimeOnly
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_EnterReadOnlyModeThisTimeOnly", _culture);
		}
	}
}
}

internal class ILLicenseModule
{
}
