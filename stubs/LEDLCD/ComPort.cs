// Stand-in for the Windows COM port API: port probing and the port-settings dialog
// (CommConfigDialog). A port is in use while one of the plugin's displays holds it open.
using System;

namespace GameEx
{
	public static partial class ComPort
	{
		// The last port whose settings dialog was asked for, 0 for none.
		public static int ConfiguredPort;

		// The first of COM1 to COM8 no display holds open, or 0 when all are in use.
		public static int GetFirstAvailPort()
		{
			for (int port = 1; port <= 8; port++)
				if (!InUse(port))
					return port;
			return 0;
		}

		internal static bool InUse(int port)
		{
			foreach (LCDDevice lcd in Global.LCDDevices())
				if (lcd != null && lcd.Port.IsOpen && lcd.Port.PortNum == port)
					return true;
			return false;
		}

		public static void ConfigPort(IntPtr ownerHandle, int portNum)
		{
			ConfiguredPort = portNum;
			Console.WriteLine("COM{0}: port settings dialog", portNum);
		}
	}
}
