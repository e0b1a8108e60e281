using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable.Forms.Main
{
[DebuggerNonUserCode]
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
public class HelpTab
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal HelpTab()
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
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Forms.Main.HelpTab", typeof(HelpTab).Assembly);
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

	public static string str_Email_Logs
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Email_Logs", _culture);
		}
	}

	public static string str_Email_Logs_All
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Email_Logs_All", _culture);
		}
	}

	public static string str_Email_Logs_Most_Recent
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Email_Logs_Most_Recent", _culture);
		}
	}

	public static string str_Email_Logs_Tooltip_Text
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Email_Logs_Tooltip_Text", _culture);
		}
	}

	public static string str_Open_Logs_Directory
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Open_Logs_Directory", _culture);
		}
	}
}
}
