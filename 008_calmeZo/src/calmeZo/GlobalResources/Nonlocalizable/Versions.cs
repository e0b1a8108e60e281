using System.Resources;

namespace calmeZo.GlobalResources.Nonlocalizable
{
/// <summary>
/// The release names of the program, one a calmeZo.Aegis.Base.Version member (under its name),
/// with dot notation as the parts' ProductInformation.ReleaseName gives them.
/// </summary>
public class Versions
{
	private static ResourceManager _resMgr;

	internal Versions()
	{
	}

	public static ResourceManager ResourceManager
	{
		get
		{
			if (ReferenceEquals(_resMgr, null))
			{
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Nonlocalizable.Versions", typeof(Versions).Assembly);
			}
			return _resMgr;
		}
	}

	public static string str_Unknown
	{
		get
		{
			return ResourceManager.GetString("str_Unknown");
		}
	}
}
}
