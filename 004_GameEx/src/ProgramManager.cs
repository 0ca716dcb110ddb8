/*
 * Initialize builds every plugin path from the plugin folder, creates the shared Global objects,
 * loads the stored settings and lists, and then opens the displays marked enabled. Shutdown undoes
 * this: it stops LED attract mode, turns every output off on both LED boards, closes each display
 * and disposes the MAME manager. Initialize must finish before any other part of the plugin runs,
 * because the readers and services look up paths and each other through the Settings and Global
 * statics.
 */
using System.IO;
using System.Windows.Forms;

namespace GameEx
{
	/// <summary>
	/// Starts and stops the plugin. Its files live in the LEDLCD folder beside the plugin DLL; the
	/// front end's GameEx.ini is CONFIG\GameEx.ini in the host program's folder.
	/// </summary>
	public class ProgramManager
	{
		public void Initialize(string pluginFolder)
		{
			// The paths are set first because every reader below opens its file through these
			// Settings fields.
			Settings.Folder.Data = Path.Combine(pluginFolder, "LEDLCD");
			Settings.Folder.Profiles = Path.Combine(Settings.Folder.Data, "Profiles");
			Settings.Folder.LWAX = Path.Combine(Settings.Folder.Data, "LWAX");
			Settings.Folder.Samples = Path.Combine(Settings.Folder.Data, "Samples");
			Settings.File.Config = Path.Combine(Settings.Folder.Data, "LEDLCD.ini");
			Settings.File.InputMaps = Path.Combine(Settings.Folder.Data, "InputMaps.ini");
			Settings.File.Events = Path.Combine(Settings.Folder.Data, "Events.ini");
			Settings.File.Favorites = Path.Combine(Settings.Folder.Data, "Favorites.ini");
			Settings.File.MameXml = Path.Combine(Settings.Folder.Data, "mame.xml");
			Settings.File.Log = Path.Combine(Settings.Folder.Data, "LEDLCD.log");
			// Application.StartupPath is the folder of the host executable, so this file belongs
			// to the front end, not to the plugin's data folder.
			Settings.File.GameExIni = Path.Combine(Path.Combine(Application.StartupPath, "CONFIG"), "GameEx.ini");
			// Only the data folder is created here. The Profiles, LWAX and Samples subfolders are
			// not created.
			Directory.CreateDirectory(Settings.Folder.Data);

			// Every object is created before anything is read, because ReadInputMaps fills its
			// defaults from Global.MameManager.DefaultInputHash.
			Global.MameManager = new MameManager();
			Global.LEDWiz = new LEDWiz();
			Global.PACDrive = new PACDrive();
			Global.BetaBrite = new BetaBrite();
			Global.BPP440 = new BPP440();
			Global.CrystalFontz631 = new CrystalFontz631();
			Global.CrystalFontz632 = new CrystalFontz632();
			Global.PJRC = new PJRC();
			Global.ProLite = new ProLite();
			Global.LCDFunctions = new LCDFunctions();
			Global.Speech = new Speech();
			Global.Sample = new Sample();
			Global.LEDAttract = new LEDAttract();
			Global.RandomSpeech = new RandomSpeech();
			Global.RandomSample = new RandomSample();
			Global.LWAXXml = new LWAXXml();
			Global.LEDFunctions = new LEDFunctions();
			Global.Emulators = new Emulators();
			Global.InputMaps = new InputMaps();
			Global.Events = new Events();
			Global.MameXml = new MameXml();
			Global.Favorites = new Favorites();
			Global.GameExFunctions = new GameExFunctions();

			ConfigIO.ReadConfig();
			Global.InputMaps.ReadInputMaps();
			Global.Events.ReadEvents();
			// If the MAME list file is missing, GameArray is left empty.
			Global.MameXml.ReadGameList(Settings.File.MameXml);
			Global.Favorites.ReadFavorites();
			// This has to follow ReadFavorites, because ReadEmulators adds the Favorites system
			// only when FavoriteArray already has entries.
			Global.GameExFunctions.ReadEmulators();

			// Open the displays stored as enabled.
			foreach (LCDDevice lcd in Global.LCDDevices())
			{
				try
				{
					if (lcd.Enabled)
						lcd.Initialize();
				}
				catch (System.Exception ex)
				{
					// A display that throws while opening is disabled, so GetDevices skips it from
					// then on. The error is logged and the loop goes on to the remaining displays.
					lcd.Enabled = false;
					LogFile.WriteEntry("Initialize", "ProgramManager", ex.Message, ex.StackTrace);
				}
			}
		}

		public void Shutdown()
		{
			Global.LEDAttract.StopAttractRandom();
			Global.LEDWiz.SetLEDStateAll(false);
			Global.PACDrive.SetLEDStateAll(false);
			foreach (LCDDevice lcd in Global.LCDDevices())
				lcd.Close();
			Global.MameManager.Dispose();
		}
	}
}
