using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable.Controls.ProjectTree
{
[DebuggerNonUserCode]
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
public class ProjectTreeStrings
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal ProjectTreeStrings()
	{
	}

	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public static ResourceManager ResourceManager
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			if (object.ReferenceEquals(_resMgr, null))
			{
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Controls.ProjectTree.ProjectTreeStrings", typeof(ProjectTreeStrings).Assembly);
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

	public static string str_AddBreakWireframesToDrawning
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_AddBreakWireframesToDrawning", _culture);
		}
	}
}
}
