// Stand-in for the PACDrive USB LED boards (up to 16 boards of 16 on/off outputs). It keeps
// what each output was set to, for a test to read back, and prints each call.
using System;

namespace GameEx
{
	public partial class PACDrive
	{
		public bool Enabled = false;

		// [board - 1, output - 1]
		readonly bool[,] State = new bool[16, 16];

		public void SetLEDState(int id, int output, bool on)
		{
			State[id - 1, output - 1] = on;
			Console.WriteLine("PACDrive {0} output {1}: {2}", id, output, on ? "on" : "off");
		}

		public void SetLEDStateAll(bool on)
		{
			for (int id = 1; id <= 16; id++)
				for (int output = 1; output <= 16; output++)
					State[id - 1, output - 1] = on;
			Console.WriteLine("PACDrive all outputs: " + (on ? "on" : "off"));
		}

		public bool GetLEDState(int id, int output)
		{
			return State[id - 1, output - 1];
		}
	}
}
