using System;
using System.IO.Ports;

namespace GameEx
{
	/// <summary>
	/// Reads and writes the plugin's options (Settings.File.Config): one section per object, keys
	/// named like its members, lists as Item1..ItemN. Input maps and events have their own files.
	/// </summary>
	public static class ConfigIO
	{
		private static readonly string[] LCDSections = { "BetaBrite", "BPP440", "CrystalFontz631", "CrystalFontz632", "PJRC", "ProLite" };

		public static void WriteConfig()
		{
			IniFile ini = new IniFile(Settings.File.Config);

			ini.WriteValue("LED", "LEDsOffGameRun", Settings.LED.LEDsOffGameRun.ToString());
			ini.WriteValue("AttractMode", "Enabled", Settings.AttractMode.Enabled.ToString());
			ini.WriteValue("AttractMode", "ChangeAttract", Settings.AttractMode.ChangeAttract.ToString());
			ini.WriteValue("AttractMode", "LWAXAttract", Settings.AttractMode.LWAXAttract.ToString());
			ini.WriteValue("AttractMode", "DemoAttract", Settings.AttractMode.DemoAttract.ToString());
			ini.WriteValue("AttractMode", "AudioAttract", Settings.AttractMode.AudioAttract.ToString());
			ini.WriteValue("AttractMode", "PlasmaAttract", Settings.AttractMode.PlasmaAttract.ToString());
			ini.WriteValue("Mame", "Exe", Settings.Mame.Exe);
			ini.WriteValue("Mame", "Cfg", Settings.Mame.Folders.Cfg);
			ini.WriteValue("Mame", "Ctrlr", Settings.Mame.Folders.Ctrlr);
			ini.WriteValue("Mame", "Ini", Settings.Mame.Folders.Ini);

			ini.WriteValue("LEDWiz", "Enabled", Global.LEDWiz.Enabled.ToString());
			ini.WriteValue("LEDWiz", "PulseSpeed", Global.LEDWiz.PulseSpeed.ToString());
			ini.WriteValue("PACDrive", "Enabled", Global.PACDrive.Enabled.ToString());

			LCDDevice[] devices = Global.LCDDevices();
			for (int i = 0; i < devices.Length; i++)
			{
				ini.WriteValue(LCDSections[i], "Enabled", devices[i].Enabled.ToString());
				ini.WriteValue(LCDSections[i], "PortNum", devices[i].PortNum.ToString());
				ini.WriteValue(LCDSections[i], "BaudRate", devices[i].BaudRate.ToString());
				ini.WriteValue(LCDSections[i], "DataBits", devices[i].DataBits.ToString());
				ini.WriteValue(LCDSections[i], "Parity", ((int)devices[i].Parity).ToString());
				ini.WriteValue(LCDSections[i], "StopBits", ((int)devices[i].StopBits).ToString());
				ini.WriteValue(LCDSections[i], "LCDSize", ((int)devices[i].LCDSize).ToString());
			}
			ini.WriteValue("PJRC", "LCDFont", Global.PJRC.LCDFont.ToString());
			ini.WriteValue("PJRC", "ScrollSpeed", Global.PJRC.ScrollSpeed.ToString());
			ini.WriteValue("BetaBrite", "DisplayMode", Global.BetaBrite.GetModeIndex().ToString());
			ini.WriteValue("BetaBrite", "TextColor", Global.BetaBrite.GetColorIndex().ToString());
			ini.WriteValue("BetaBrite", "SpecialGraphics", Global.BetaBrite.GetGraphicsIndex().ToString());

			for (int i = 0; i < LEDColor.ColorArray.Length; i++)
				ini.WriteValue("Colors", LEDColor.ColorNames[i].Name, String.Format("{0},{1},{2}",
					LEDColor.ColorArray[i].R, LEDColor.ColorArray[i].G, LEDColor.ColorArray[i].B));

			ini.WriteValue("Speech", "Enabled", Global.Speech.Enabled.ToString());
			ini.WriteValue("Speech", "Voice", Global.Speech.Voice);
			ini.WriteValue("Speech", "Rate", Global.Speech.Rate.ToString());
			ini.WriteValue("Speech", "Volume", Global.Speech.Volume.ToString());
			ini.WriteValue("Sample", "Enabled", Global.Sample.Enabled.ToString());

			WriteRandom(ini, "RandomSpeech", Global.RandomSpeech.Enabled, Global.RandomSpeech.Secs, Global.RandomSpeech.Items);
			WriteRandom(ini, "RandomSample", Global.RandomSample.Enabled, Global.RandomSample.Secs, Global.RandomSample.Items);
		}

		private static void WriteRandom(IniFile ini, string section, bool enabled, int secs, System.Collections.Generic.List<string> items)
		{
			ini.WriteValue(section, "Enabled", enabled.ToString());
			ini.WriteValue(section, "Secs", secs.ToString());
			// Items removed since the last save are removed from the file too.
			int stored = ini.EnumerateSectionKeys(section).Length;
			for (int i = 1; i <= Math.Max(items.Count, stored); i++)
				ini.WriteValue(section, "Item" + i, i <= items.Count ? items[i - 1] : null);
		}

		/// <summary>
		/// Reads what WriteConfig wrote; a missing key keeps the built-in default. Numbers are
		/// kept within the ranges the form's editors accept.
		/// </summary>
		public static void ReadConfig()
		{
			IniFile ini = new IniFile(Settings.File.Config);

			Settings.LED.LEDsOffGameRun = ReadBool(ini, "LED", "LEDsOffGameRun", Settings.LED.LEDsOffGameRun);
			Settings.AttractMode.Enabled = ReadBool(ini, "AttractMode", "Enabled", Settings.AttractMode.Enabled);
			Settings.AttractMode.ChangeAttract = ReadInt(ini, "AttractMode", "ChangeAttract", Settings.AttractMode.ChangeAttract, 1, 60);
			Settings.AttractMode.LWAXAttract = ReadBool(ini, "AttractMode", "LWAXAttract", Settings.AttractMode.LWAXAttract);
			Settings.AttractMode.DemoAttract = ReadBool(ini, "AttractMode", "DemoAttract", Settings.AttractMode.DemoAttract);
			Settings.AttractMode.AudioAttract = ReadBool(ini, "AttractMode", "AudioAttract", Settings.AttractMode.AudioAttract);
			Settings.AttractMode.PlasmaAttract = ReadBool(ini, "AttractMode", "PlasmaAttract", Settings.AttractMode.PlasmaAttract);
			Settings.Mame.Exe = ini.ReadValue("Mame", "Exe");
			Settings.Mame.Folders.Cfg = ini.ReadValue("Mame", "Cfg");
			Settings.Mame.Folders.Ctrlr = ini.ReadValue("Mame", "Ctrlr");
			Settings.Mame.Folders.Ini = ini.ReadValue("Mame", "Ini");

			Global.LEDWiz.Enabled = ReadBool(ini, "LEDWiz", "Enabled", Global.LEDWiz.Enabled);
			Global.LEDWiz.PulseSpeed = ReadInt(ini, "LEDWiz", "PulseSpeed", Global.LEDWiz.PulseSpeed, 1, 7);
			Global.PACDrive.Enabled = ReadBool(ini, "PACDrive", "Enabled", Global.PACDrive.Enabled);

			LCDDevice[] devices = Global.LCDDevices();
			for (int i = 0; i < devices.Length; i++)
			{
				LCDDevice d = devices[i];
				d.Enabled = ReadBool(ini, LCDSections[i], "Enabled", d.Enabled);
				d.PortNum = ReadInt(ini, LCDSections[i], "PortNum", d.PortNum, 1, 8);
				d.BaudRate = ReadInt(ini, LCDSections[i], "BaudRate", d.BaudRate, 9600, 115200);
				d.DataBits = ReadInt(ini, LCDSections[i], "DataBits", d.DataBits, 5, 8);
				d.Parity = (Parity)ReadInt(ini, LCDSections[i], "Parity", (int)d.Parity, 0, 4);
				d.StopBits = (StopBits)ReadInt(ini, LCDSections[i], "StopBits", (int)d.StopBits, 1, 3);
				d.LCDSize = (LCDDevice.LCDSizeType)ReadInt(ini, LCDSections[i], "LCDSize", (int)d.LCDSize, 0, 2);
			}
			Global.PJRC.LCDFont = ReadInt(ini, "PJRC", "LCDFont", Global.PJRC.LCDFont, 0, 3);
			Global.PJRC.ScrollSpeed = ReadInt(ini, "PJRC", "ScrollSpeed", Global.PJRC.ScrollSpeed, 0, 7);
			Global.BetaBrite.DisplayMode = BetaBrite.ModeNamesValues[ReadInt(ini, "BetaBrite", "DisplayMode", Global.BetaBrite.GetModeIndex(), 0, BetaBrite.ModeNamesValues.Length - 1)];
			Global.BetaBrite.TextColor = BetaBrite.ColorValues[ReadInt(ini, "BetaBrite", "TextColor", Global.BetaBrite.GetColorIndex(), 0, BetaBrite.ColorValues.Length - 1)];
			Global.BetaBrite.SpecialGraphics = BetaBrite.SpecialGraphicsValues[ReadInt(ini, "BetaBrite", "SpecialGraphics", Global.BetaBrite.GetGraphicsIndex(), 0, BetaBrite.SpecialGraphicsValues.Length - 1)];

			for (int i = 0; i < LEDColor.ColorArray.Length; i++)
			{
				string[] rgb = ini.ReadValue("Colors", LEDColor.ColorNames[i].Name).Split(',');
				if (rgb.Length != 3)
					continue;
				LEDColor.ColorArray[i].R = Emulators.Intensity(rgb[0]);
				LEDColor.ColorArray[i].G = Emulators.Intensity(rgb[1]);
				LEDColor.ColorArray[i].B = Emulators.Intensity(rgb[2]);
			}

			Global.Speech.Enabled = ReadBool(ini, "Speech", "Enabled", Global.Speech.Enabled);
			if (ini.ReadValue("Speech", "Voice") != "")
				Global.Speech.Voice = ini.ReadValue("Speech", "Voice");
			Global.Speech.Rate = ReadInt(ini, "Speech", "Rate", Global.Speech.Rate, -10, 10);
			Global.Speech.Volume = ReadInt(ini, "Speech", "Volume", Global.Speech.Volume, 0, 100);
			Global.Sample.Enabled = ReadBool(ini, "Sample", "Enabled", Global.Sample.Enabled);

			Global.RandomSpeech.Enabled = ReadBool(ini, "RandomSpeech", "Enabled", false);
			Global.RandomSpeech.Secs = ReadInt(ini, "RandomSpeech", "Secs", Global.RandomSpeech.Secs, 0, int.MaxValue);
			Global.RandomSpeech.Items = ReadItems(ini, "RandomSpeech");
			Global.RandomSample.Enabled = ReadBool(ini, "RandomSample", "Enabled", false);
			Global.RandomSample.Secs = ReadInt(ini, "RandomSample", "Secs", Global.RandomSample.Secs, 0, int.MaxValue);
			Global.RandomSample.Items = ReadItems(ini, "RandomSample");
		}

		private static bool ReadBool(IniFile ini, string section, string key, bool def)
		{
			string value = ini.ReadValue(section, key);
			return value == "" ? def : Convert.StrToBool(value);
		}

		private static int ReadInt(IniFile ini, string section, string key, int def, int min, int max)
		{
			string value = ini.ReadValue(section, key);
			return value == "" ? def : Math.Max(min, Math.Min(max, Convert.StrToInt(value)));
		}

		private static System.Collections.Generic.List<string> ReadItems(IniFile ini, string section)
		{
			System.Collections.Generic.List<string> items = new System.Collections.Generic.List<string>();
			for (int i = 1; ini.ReadValue(section, "Item" + i) != ""; i++)
				items.Add(ini.ReadValue(section, "Item" + i));
			return items;
		}
	}
}
