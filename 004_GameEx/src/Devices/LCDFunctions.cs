using System;
using System.Collections.Generic;

namespace GameEx
{
	/// <summary>
	/// Lays out text for the LCD devices' sizes and sends it to the enabled ones.
	/// Device names are the form's: "BetaBrite", "BPP-440", "CrystalFontz 631",
	/// "CrystalFontz 632/4", "PJRC", "ProLite", or "&lt;All&gt;".
	/// </summary>
	public partial class LCDFunctions
	{
		// The enabled devices with that name, or every enabled device for "<All>".
		public List<LCDDevice> GetDevices(string device)
		{
			string[] names = { "BetaBrite", "BPP-440", "CrystalFontz 631", "CrystalFontz 632/4", "PJRC", "ProLite" };
			LCDDevice[] devices = Global.LCDDevices();
			List<LCDDevice> list = new List<LCDDevice>();
			for (int i = 0; i < names.Length; i++)
				if ((device == "<All>" || device == names[i]) && devices[i].Enabled)
					list.Add(devices[i]);
			return list;
		}

		// Free text, broken into rows at the display's width.
		public void SendLCDText(object context, string device, string text)
		{
			foreach (LCDDevice lcd in GetDevices(device))
			{
				List<string> lines = new List<string>();
				for (int i = 0; i < text.Length && lines.Count < lcd.Rows; i += lcd.Columns)
					lines.Add(text.Substring(i, Math.Min(lcd.Columns, text.Length - i)));
				lcd.SendText(lines.ToArray());
			}
		}

		// Game name on the first row, control type on the second, the button labels in
		// equal columns over the remaining rows.
		public void SendLCDButtons(object context, string device, string gameName, string controlType, string[] buttonLabels)
		{
			foreach (LCDDevice lcd in GetDevices(device))
			{
				List<string> lines = new List<string>();
				lines.Add(gameName);
				lines.Add(controlType);
				int rows = lcd.Rows - 2;
				int perRow = (buttonLabels.Length + rows - 1) / rows;
				int width = perRow == 0 ? lcd.Columns : lcd.Columns / perRow;
				for (int i = 0; i < buttonLabels.Length; i += perRow)
				{
					string line = "";
					for (int j = i; j < i + perRow && j < buttonLabels.Length; j++)
					{
						string label = buttonLabels[j] ?? "";
						line += label.Length >= width ? label.Substring(0, width - 1) + " " : label.PadRight(width);
					}
					lines.Add(line.TrimEnd());
				}
				lcd.SendText(lines.ToArray());
			}
		}
	}
}
