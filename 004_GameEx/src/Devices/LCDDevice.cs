using System;
using System.IO.Ports;
using System.Text;

namespace GameEx
{
	/// <summary>
	/// Settings and text output shared by the serial LCD and sign displays. The serial line
	/// itself is an LCDPort.
	/// </summary>
	public abstract partial class LCDDevice
	{
		// Same order as the form's size list: "20x4", "24x8", "40x4".
		public enum LCDSizeType { Size20x4, Size24x8, Size40x4 }

		public int PortNum = 1;
		public int BaudRate = 9600;
		public int DataBits = 8;
		public Parity Parity = Parity.None;
		public StopBits StopBits = StopBits.One;
		public LCDSizeType LCDSize = LCDSizeType.Size40x4;
		public bool Enabled = false;

		public readonly LCDPort Port = new LCDPort();

		public int Columns
		{
			get { return LCDSize == LCDSizeType.Size24x8 ? 24 : (LCDSize == LCDSizeType.Size40x4 ? 40 : 20); }
		}

		public int Rows
		{
			get { return LCDSize == LCDSizeType.Size24x8 ? 8 : 4; }
		}

		public void Initialize()
		{
			Port.Open(PortNum, BaudRate, DataBits, Parity, StopBits);
			Enabled = true;
			Port.Write(FormatText(new string[0]));
		}

		public void Close()
		{
			Port.Close();
			Enabled = false;
		}

		// Shows the lines on the display, one per row, each cut or padded to the display's width.
		public void SendText(string[] lines)
		{
			Port.Write(FormatText(lines));
		}

		protected virtual string FormatText(string[] lines)
		{
			StringBuilder sb = new StringBuilder("\f");
			for (int i = 0; i < Rows; i++)
			{
				string line = i < lines.Length && lines[i] != null ? lines[i] : "";
				sb.Append(line.Length > Columns ? line.Substring(0, Columns) : line.PadRight(Columns));
				if (i < Rows - 1)
					sb.Append("\r\n");
			}
			return sb.ToString();
		}
	}
}
