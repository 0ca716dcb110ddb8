/*
 * Loads named objects from the assembly's embedded resources. It creates the resource manager on
 * first use and caches it in a static field.
 */
namespace GameEx.Properties
{
	internal class Resources
	{
		private static System.Resources.ResourceManager resourceMan;

		internal static System.Resources.ResourceManager ResourceManager
		{
			get
			{
				if (resourceMan == null)
					resourceMan = new System.Resources.ResourceManager("GameEx.Properties.Resources", typeof(Resources).Assembly);
				return resourceMan;
			}
		}

		internal static System.Drawing.Bitmap PluginLCD
		{
			get { return (System.Drawing.Bitmap)ResourceManager.GetObject("PluginLCD"); }
		}
	}
}
