namespace GameEx
{
	/// <summary>
	/// The named LED colours: each is a red, green and blue intensity of 0 to 49, the LED boards'
	/// range. ConfigIO stores the edited table.
	/// </summary>
	public class LEDColor
	{
		public class ColorName
		{
			public string Name;

			public ColorName(string name)
			{
				Name = name;
			}
		}

		public static ColorName[] ColorNames = new ColorName[]
		{
			new ColorName("Red"), new ColorName("Green"), new ColorName("Blue"), new ColorName("Yellow"),
			new ColorName("Cyan"), new ColorName("Magenta"), new ColorName("Orange"), new ColorName("White")
		};

		public static LEDColor[] ColorArray = new LEDColor[]
		{
			new LEDColor(49, 0, 0), new LEDColor(0, 49, 0), new LEDColor(0, 0, 49), new LEDColor(49, 49, 0),
			new LEDColor(0, 49, 49), new LEDColor(49, 0, 49), new LEDColor(49, 24, 0), new LEDColor(49, 49, 49)
		};

		public int R;
		public int G;
		public int B;

		public LEDColor(int r, int g, int b)
		{
			R = r;
			G = g;
			B = b;
		}

		/// <summary>The on-screen colour: 0 to 49 scaled to 0 to 255.</summary>
		public System.Drawing.Color ToColor()
		{
			return System.Drawing.Color.FromArgb(R * 255 / 49, G * 255 / 49, B * 255 / 49);
		}
	}
}
