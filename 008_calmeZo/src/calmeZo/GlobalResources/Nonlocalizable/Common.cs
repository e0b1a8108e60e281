using System.Resources;

namespace calmeZo.GlobalResources.Nonlocalizable
{
/// <summary>
/// Strings of the program that are not translated, such as identifiers used in filter expressions.
/// </summary>
public class Common
{
	private static ResourceManager _resMgr;

	internal Common()
	{
	}

	public static ResourceManager ResourceManager
	{
		get
		{
			if (ReferenceEquals(_resMgr, null))
			{
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Nonlocalizable.Common", typeof(Common).Assembly);
			}
			return _resMgr;
		}
	}

	/// <summary>
	/// The name under which the string-list "contains" function stands in filter expressions.
	/// </summary>
	public static string StringListContainFunctionIdentifier
	{
		get
		{
			return ResourceManager.GetString("StringListContainFunctionIdentifier");
		}
	}
}
}
