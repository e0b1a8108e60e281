using System.Drawing;

namespace calmeZo.GlobalResources.Nonlocalizable
{
/// <summary>
/// Images of the program that are not translated. The images are not among the sources: each is a
/// blank placeholder of its size.
/// </summary>
public class GUI
{
	internal GUI()
	{
	}

	public static Bitmap checkmark_16x16
	{
		get
		{
			return new Bitmap(16, 16);
		}
	}
}
}
