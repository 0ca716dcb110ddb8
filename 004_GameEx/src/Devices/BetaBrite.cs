using System;
using System.Text;

namespace GameEx
{
	/// <summary>
	/// BetaBrite LED sign. Text is sent as a text-file write of the sign's serial protocol,
	/// with the chosen display mode, colour and special graphic.
	/// </summary>
	public partial class BetaBrite : LCDDevice
	{
		public static string[] ModeNames = { "Rotate", "Hold", "Flash", "Roll Up", "Roll Down", "Roll Left",
			"Roll Right", "Wipe Up", "Wipe Down", "Wipe Left", "Wipe Right", "Scroll", "Automode", "Roll In",
			"Roll Out", "Wipe In", "Wipe Out", "Compressed Rotate" };
		public static char[] ModeNamesValues = { 'a', 'b', 'c', 'e', 'f', 'g', 'h', 'i', 'j', 'k', 'l', 'm', 'o',
			'p', 'q', 'r', 's', 't' };

		public static string[] ColorNames = { "Red", "Green", "Amber", "Dim Red", "Dim Green", "Brown", "Orange",
			"Yellow", "Rainbow 1", "Rainbow 2", "Color Mix", "Autocolor" };
		public static char[] ColorValues = { '1', '2', '3', '4', '5', '6', '7', '8', '9', 'A', 'B', 'C' };

		// '\0' is no graphic; the others are the sign's special modes, shown before the text.
		public static string[] SpecialGraphicsName = { "None", "Twinkle", "Sparkle", "Snow", "Interlock", "Switch",
			"Slide", "Spray", "Starburst", "Welcome", "Slot Machine", "Thank You", "No Smoking",
			"Don't Drink & Drive", "Running Animal", "Fireworks", "Turbo Car", "Cherry Bomb" };
		public static char[] SpecialGraphicsValues = { '\0', '0', '1', '2', '3', '4', '5', '6', '7', '8', '9', 'S',
			'U', 'V', 'W', 'X', 'Y', 'Z' };

		public char DisplayMode = 'o';
		public char TextColor = 'C';
		public char SpecialGraphics = '\0';

		public int GetModeIndex()
		{
			return Array.IndexOf(ModeNamesValues, DisplayMode);
		}

		public int GetColorIndex()
		{
			return Array.IndexOf(ColorValues, TextColor);
		}

		public int GetGraphicsIndex()
		{
			return Array.IndexOf(SpecialGraphicsValues, SpecialGraphics);
		}

		// Sync, start of header, all sign types ('Z') at address 00, then a write to text file 'A'.
		protected override string FormatText(string[] lines)
		{
			StringBuilder sb = new StringBuilder("\0\0\0\0\0\x01Z00\u0002AA");
			if (SpecialGraphics != '\0')
				sb.Append("\x1b n").Append(SpecialGraphics);
			sb.Append("\x1b ").Append(DisplayMode).Append('\x1c').Append(TextColor);
			sb.Append(string.Join(" ", lines));
			sb.Append('\x04');
			return sb.ToString();
		}
	}
}
