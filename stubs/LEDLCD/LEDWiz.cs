// Stand-in for the LEDWiz USB LED controllers (up to 16 boards of 32 outputs, intensity 0-49,
// 49 full). It keeps what each output was set to, for a test to read back, and prints each call.
using System;

namespace GameEx
{
	public partial class LEDWiz
	{
		public bool Enabled = false;
		public int PulseSpeed = 2;

		// [board - 1, output - 1]
		readonly int[,] Intensity = new int[16, 32];
		readonly bool[,] State = new bool[16, 32];

		public void SetLEDIntensity(int id, int output, int intensity)
		{
			Intensity[id - 1, output - 1] = intensity;
			Console.WriteLine("LEDWiz {0} output {1}: intensity {2}", id, output, intensity);
		}

		public void SetLEDState(int id, int output, bool on)
		{
			State[id - 1, output - 1] = on;
			Console.WriteLine("LEDWiz {0} output {1}: {2}", id, output, on ? "on" : "off");
		}

		public void SetLEDIntensityAll(int intensity)
		{
			for (int id = 1; id <= 16; id++)
				for (int output = 1; output <= 32; output++)
					Intensity[id - 1, output - 1] = intensity;
			Console.WriteLine("LEDWiz all outputs: intensity {0}", intensity);
		}

		public void SetLEDStateAll(bool on)
		{
			for (int id = 1; id <= 16; id++)
				for (int output = 1; output <= 32; output++)
					State[id - 1, output - 1] = on;
			Console.WriteLine("LEDWiz all outputs: " + (on ? "on" : "off"));
		}

		public int GetLEDIntensity(int id, int output)
		{
			return Intensity[id - 1, output - 1];
		}

		public bool GetLEDState(int id, int output)
		{
			return State[id - 1, output - 1];
		}
	}
}
