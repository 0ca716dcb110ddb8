/*
 * Holds one shared instance of each plugin service in static fields, so classes reach each other
 * through Global instead of passing references. Every field stays null until something assigns it.
 */
namespace GameEx
{
	/// <summary>
	/// The plugin's objects, all created by ProgramManager.Initialize.
	/// </summary>
	public static class Global
	{
		public static ProgramManager ProgramManager;
		public static GameExFunctions GameExFunctions;
		public static Emulators Emulators;
		public static MameXml MameXml;
		public static Favorites Favorites;
		internal static MameManager MameManager;
		public static InputMaps InputMaps;
		public static LEDFunctions LEDFunctions;
		public static LEDWiz LEDWiz;
		public static PACDrive PACDrive;
		public static BetaBrite BetaBrite;
		public static BPP440 BPP440;
		public static CrystalFontz631 CrystalFontz631;
		public static CrystalFontz632 CrystalFontz632;
		public static PJRC PJRC;
		public static ProLite ProLite;
		public static LCDFunctions LCDFunctions;
		public static Events Events;
		public static LWAXXml LWAXXml;
		public static Sample Sample;
		public static Speech Speech;
		public static LEDAttract LEDAttract;
		public static RandomSpeech RandomSpeech;
		public static RandomSample RandomSample;

		/// <summary>The six LCD and sign displays, in the form's order.</summary>
		internal static LCDDevice[] LCDDevices()
		{
			// A new array is built on each call from the current field values.
			// LCDFunctions.GetDevices pairs each display name with the element at the same index,
			// so reordering this array would pair names with the wrong displays.
			return new LCDDevice[] { BetaBrite, BPP440, CrystalFontz631, CrystalFontz632, PJRC, ProLite };
		}
	}
}
