/*
 * Groups the plugin's shared paths and options into nested static classes by subject. Each field
 * is process-wide, and a path stays null until it is assigned.
 */
namespace GameEx
{
	/// <summary>
	/// The plugin's folders, files and options. ProgramManager.Initialize sets the paths and
	/// ConfigIO reads and writes the options.
	/// </summary>
	public static class Settings
	{
		public static class Folder
		{
			public static string Data;
			public static string Profiles;
			public static string LWAX;
			public static string Samples;
		}

		public static class File
		{
			public static string Config;
			public static string InputMaps;
			public static string Events;
			public static string Favorites;
			public static string MameXml;
			/// <summary>
			/// Unlike the other files, this one sits under the host program's folder rather than
			/// the plugin's data folder.
			/// </summary>
			public static string GameExIni;
			public static string Log;
		}

		public static class LED
		{
			public static bool LEDsOffGameRun;
		}

		public static class AttractMode
		{
			public static bool Enabled;
			public static int ChangeAttract = 10;
			public static bool LWAXAttract;
			public static bool DemoAttract;
			public static bool AudioAttract;
			public static bool PlasmaAttract;
		}

		public static class Mame
		{
			/// <summary>
			/// The MAME executable and folder paths default to empty strings, not null.
			/// </summary>
			public static string Exe = "";

			public static class Folders
			{
				public static string Cfg = "";
				public static string Ctrlr = "";
				public static string Ini = "";
			}
		}
	}
}
