using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;

namespace calmeZo.GlobalResources.Localizable.Reports
{
[DebuggerNonUserCode]
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
public class ErrorMessages
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal ErrorMessages()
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
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Reports.ErrorMessages", typeof(ErrorMessages).Assembly);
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

	public static string str_Evaluation_attribute_not_found
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Evaluation_attribute_not_found", _culture);
		}
	}

	public static string str_invalid_project
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_invalid_project", _culture);
		}
	}

	public static string str_Ring_contains_multiple_evaluation_results_for_this_attribute
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Ring_contains_multiple_evaluation_results_for_this_attribute", _culture);
		}
	}

}
namespace ReportItems
{
[DebuggerNonUserCode]
[GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
public class PlanViewItem
{
	private static ResourceManager _resMgr;

	private static CultureInfo _culture;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal PlanViewItem()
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
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Localizable.Reports.ReportItems.PlanViewItem", typeof(PlanViewItem).Assembly);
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

	public static string str_Reverse_Pivot_Names
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Reverse_Pivot_Names", _culture);
		}
	}

	public static string str_Reverse_Pivot_Names_Description
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		get
		{
			return ResourceManager.GetString("str_Reverse_Pivot_Names_Description", _culture);
		}
	}
}
}
}
