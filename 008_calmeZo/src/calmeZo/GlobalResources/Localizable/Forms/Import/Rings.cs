using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable.Forms.Import
{
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
[DebuggerNonUserCode]
public class Rings
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal Rings()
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
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Forms.Import.Rings", typeof(Rings).Assembly);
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

	public static string str_File_to_import
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_File_to_import", _culture);
		}
	}

	public static string str_Import_Rings
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Import_Rings", _culture);
		}
	}
}
}
