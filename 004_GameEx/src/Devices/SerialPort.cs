using System;

namespace GameEx
{
	/// <summary>
	/// Serial line settings of the LCD devices. The values are numbered like
	/// System.IO.Ports.Parity and StopBits; ParityType follows the order of the form's parity list.
	/// </summary>
	public static partial class SerialPort
	{
		public enum ParityType { None, Odd, Even, Mark, Space }

		public enum StopBitsType { One = 1, Two = 2, OnePointFive = 3 }
	}
}
