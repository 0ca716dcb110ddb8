using System;
using System.Collections.Generic;
using System.IO;

namespace GameEx
{
	/// <summary>
	/// A control's lighting for one game: whether it is profiled, its label, on/off state,
	/// intensities (0 to 49) and whether it stays lit.
	/// </summary>
	public class ProfileNode
	{
		public bool Enabled;
		public string Label = "";
		public bool State;
		public int Single;
		public int Red;
		public int Green;
		public int Blue;
		public bool AlwaysActive;
	}

	/// <summary>
	/// Which board and outputs light a control, and the MAME input codes of that control.
	/// </summary>
	public class InputMapNode
	{
		public static string[] DeviceTypeString = { "LEDWiz", "PACDrive" };

		public string Control;
		public bool Enabled = true;
		public string Device = "LEDWiz";
		public int Id = 1;
		public string Type = "Single";
		public int Single = 1;
		public int Red = 1;
		public int Green = 1;
		public int Blue = 1;
		public List<string> InputCodes = new List<string>();
		public ProfileNode Profile = new ProfileNode();

		public string InputCodesToString()
		{
			return String.Join(" ", InputCodes.ToArray());
		}
	}

	/// <summary>
	/// The input map: one row per cabinet control, in Controls.ControlArray order, stored in
	/// Settings.File.InputMaps with one section per control.
	/// </summary>
	public class InputMaps
	{
		public List<InputMapNode> InputMap = new List<InputMapNode>();

		/// <summary>
		/// Rows missing from the file get defaults: the next LEDWiz output and the control's MAME
		/// default keys. Stored numbers are kept within what the form's editors accept.
		/// </summary>
		public void ReadInputMaps()
		{
			IniFile ini = new IniFile(Settings.File.InputMaps);
			InputMap.Clear();
			for (int i = 0; i < Controls.ControlArray.Length; i++)
			{
				InputMapNode node = new InputMapNode();
				node.Control = Controls.ControlArray[i].Name;
				string section = node.Control;
				if (ini.ReadValue(section, "Device") == "")
				{
					node.Single = i % 32 + 1;
					string[] sequence = Global.MameManager.DefaultInputHash[node.Control] as string[];
					if (sequence != null)
						foreach (string code in sequence)
							if (code.StartsWith("KEYCODE_"))
								node.InputCodes.Add(code);
				}
				else
				{
					node.Enabled = Convert.StrToBool(ini.ReadValue(section, "Enabled"));
					node.Device = ini.ReadValue(section, "Device") == "PACDrive" ? "PACDrive" : "LEDWiz";
					node.Id = Limit(ini.ReadValue(section, "Id"), 16);
					node.Type = ini.ReadValue(section, "Type") == "RGB" && node.Device == "LEDWiz" ? "RGB" : "Single";
					node.Single = Limit(ini.ReadValue(section, "Single"), node.Device == "PACDrive" ? 16 : 32);
					node.Red = Limit(ini.ReadValue(section, "Red"), 32);
					node.Green = Limit(ini.ReadValue(section, "Green"), 32);
					node.Blue = Limit(ini.ReadValue(section, "Blue"), 32);
					node.InputCodes.AddRange(ini.ReadValue(section, "InputCodes").Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
				}
				InputMap.Add(node);
			}
		}

		private static int Limit(string value, int max)
		{
			return Math.Max(1, Math.Min(max, Convert.StrToInt(value)));
		}

		public void WriteInputMaps()
		{
			IniFile ini = new IniFile(Settings.File.InputMaps);
			foreach (InputMapNode node in InputMap)
			{
				ini.WriteValue(node.Control, "Enabled", node.Enabled.ToString());
				ini.WriteValue(node.Control, "Device", node.Device);
				ini.WriteValue(node.Control, "Id", node.Id.ToString());
				ini.WriteValue(node.Control, "Type", node.Type);
				ini.WriteValue(node.Control, "Single", node.Single.ToString());
				ini.WriteValue(node.Control, "Red", node.Red.ToString());
				ini.WriteValue(node.Control, "Green", node.Green.ToString());
				ini.WriteValue(node.Control, "Blue", node.Blue.ToString());
				ini.WriteValue(node.Control, "InputCodes", node.InputCodesToString());
			}
		}
	}

	/// <summary>
	/// The per-system control profiles: Profiles\&lt;system&gt;.ini, one section per game, one key
	/// per control, value "label,state,single,red,green,blue,alwaysActive".
	/// </summary>
	public class Emulators
	{
		public void GetSystemInputMaps(string emuName, string gameName)
		{
			IniFile ini = new IniFile(Path.Combine(Settings.Folder.Profiles, emuName + ".ini"));
			foreach (InputMapNode node in Global.InputMaps.InputMap)
			{
				ProfileNode p = new ProfileNode();
				string value = gameName == "" ? "" : ini.ReadValue(gameName, node.Control);
				if (value != "")
				{
					// Read from the right: the label is written as typed and may itself hold commas.
					string[] f = value.Split(',');
					int n = f.Length - 6;
					p.Enabled = true;
					p.Label = n > 0 ? String.Join(",", f, 0, n) : value;
					if (n > 0)
					{
						p.State = Convert.StrToBool(f[n]);
						p.Single = Intensity(f[n + 1]);
						p.Red = Intensity(f[n + 2]);
						p.Green = Intensity(f[n + 3]);
						p.Blue = Intensity(f[n + 4]);
						p.AlwaysActive = Convert.StrToBool(f[n + 5]);
					}
				}
				node.Profile = p;
			}
		}

		internal static int Intensity(string value)
		{
			return Math.Max(0, Math.Min(49, Convert.StrToInt(value)));
		}
	}
}
