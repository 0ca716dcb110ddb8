// Stand-in for the serial (COM) port the LCD and sign displays are wired to. No port or display
// can be had here: it keeps the line settings it was opened with and every block of text written
// to it, and refuses a port another display holds open, or a write while closed. It prints what
// it is told on the console, control codes as <XX>.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Text.RegularExpressions;

namespace GameEx
{
	public partial class LCDPort
	{
		public int PortNum;
		public int BaudRate;
		public int DataBits;
		public Parity Parity;
		public StopBits StopBits;
		public bool IsOpen;
		public readonly List<string> Written = new List<string>();

		public string LastWrite
		{
			get { return Written.Count == 0 ? null : Written[Written.Count - 1]; }
		}

		public void Open(int portNum, int baudRate, int dataBits, Parity parity, StopBits stopBits)
		{
			Close();
			if (portNum < 1 || ComPort.InUse(portNum))
				throw new UnauthorizedAccessException("Access to the port 'COM" + portNum + "' is denied.");
			PortNum = portNum;
			BaudRate = baudRate;
			DataBits = dataBits;
			Parity = parity;
			StopBits = stopBits;
			IsOpen = true;
			Console.WriteLine("COM{0}: open {1},{2},{3},{4}", portNum, baudRate, dataBits, parity, stopBits);
		}

		public void Write(string text)
		{
			if (!IsOpen)
				throw new InvalidOperationException("The port is closed.");
			Written.Add(text);
			Console.WriteLine("COM{0}: {1}", PortNum, Regex.Replace(text, "[\x00-\x1f]", m => "<" + ((int)m.Value[0]).ToString("X2") + ">"));
		}

		public void Close()
		{
			if (IsOpen)
				Console.WriteLine("COM{0}: close", PortNum);
			IsOpen = false;
		}
	}
}
