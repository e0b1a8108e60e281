using System.Drawing;
using System.Resources;

namespace calmeZo.GlobalResources.Properties
{
/// <summary>
/// The images the parts share, such as the key icon that stands for a command in read-only mode.
/// </summary>
public class Resources
{
	private static ResourceManager _resMgr;

	internal Resources()
	{
	}

	public static ResourceManager ResourceManager
	{
		get
		{
			if (ReferenceEquals(_resMgr, null))
			{
				_resMgr = new ResourceManager("calmeZo.GlobalResources.Properties.Resources", typeof(Resources).Assembly);
			}
			return _resMgr;
		}
	}

	public static Bitmap key_vertical_16x16
	{
		get
		{
			return (Bitmap)ResourceManager.GetObject("key_vertical_16x16");
		}
	}
}
}
